Imports MySqlConnector
Public Class WarehouseStockTakeNew
    ''' <summary>
    ''' The load handler fills three pickers. Each picker starts with a '---' row whose value is 0,
    ''' which Button1_Click treats as nothing chosen. The count handler below acts only while
    ''' FlagLbl reads 1, and that is set as the last step here, after the pickers are filled.
    ''' </summary>
    Private Sub WarehouseStockTakeNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1
        Dim dsSC1 As DataSet
        Dim ds2 As DataSet
        Dim cmdSC As New MySqlCommand
        Dim cmd2 As New MySqlCommand

        ' ORDER BY 2 sorts the whole union by reference, placeholder row included, so
        ' SelectedIndex 0 selects whichever row sorts first.
        cmdSC.CommandText = "SELECT 0 AS 'warehouse_id', '---' AS 'reference'
                             UNION
                             SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id = 1 AND active = 1 ORDER BY 2;"

        dsSC1 = ModelMain._GetDataSet(cmdSC, "ds_warehouse_list")

        With WarehouseIdCB
            .DataSource = dsSC1.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        Dim x As Integer = 0
        ' The count picker holds "---" followed by the integers 1 to 3. Val turns "---" into 0, so
        ' it fails the count check in Button1_Click.
        NoCountCB.Items.Add("---")
        For x = 1 To 3
            NoCountCB.Items.Add(x)
        Next

        ' Without an ORDER BY, the position of the placeholder row depends on the order in which
        ' the union returns its rows.
        cmd2.CommandText = "SELECT 0 AS 'stocktake_type_id', '---' AS 'name'
                                UNION
                              SELECT stocktake_type_id,`name` FROM stocktake_type;"
        ds2 = ModelMain._GetDataSet(cmd2, "ds2")
        With StockTakeTypeCB
            .DataSource = ds2.Tables(0)
            .DisplayMember = "name"
            .ValueMember = "stocktake_type_id"
            .SelectedIndex = 0
        End With

        FlagLbl.Text = 1
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Ids come from the picker SelectedValue and from the parent form's label text, both
        ' converted implicitly to Integer.
        Dim warehouse_id As Integer = WarehouseIdCB.SelectedValue
        Dim user_id As Integer = MDIParent1.UserID_lbl.Text
        ' CStr then Val gives 2 for the item 2 and 0 for "---".
        Dim no_count As Integer = Val(CStr(NoCountCB.SelectedItem))
        Dim name As Object = StockTakeNameTxt.Text
        Dim comments As Object = StockTakeCommentsTxt.Text
        Dim stocktake_type As Integer = StockTakeTypeCB.SelectedValue
        Dim rel_stktk As Integer

        If warehouse_id = 0 Then
            MsgBox("Seleccione un almacen", MsgBoxStyle.Critical, "Aviso")
            Return
        End If

        If no_count = 0 Then
            MsgBox("Seleccione el numero de conteo", MsgBoxStyle.Critical, "Aviso")
            Return
        End If

        ' Creation is blocked only when a header with status 1 already has the same warehouse and
        ' count number. Headers with other statuses do not block it.
        If _Exist(warehouse_id, no_count) = True Then
            MsgBox("No se puede crear, ya existe el mismo numero de conteo para ese almacen", MsgBoxStyle.Critical, "Aviso")
            Return
        End If

        ' A second or third count must be linked to an earlier count chosen in ReliDCB. A first
        ' count stores rel_id 0.
        If no_count > 1 Then
            rel_stktk = ReliDCB.SelectedValue
            If rel_stktk = 0 Then
                MsgBox("Seleccione el conteo principal para crear relacion", MsgBoxStyle.Critical, "Aviso")
                Return
            End If
        Else
            rel_stktk = 0
        End If

        Dim cmd As New MySqlCommand
        ' The new header gets status 1 and the current server time. The trailing SELECT
        ' LAST_INSERT_ID() makes the new header's id the scalar result stored in stocktake_id.
        cmd.CommandText = "INSERT INTO stocktake_header(`name`,warehouse_id,stocktake_status_id,count,date_created,user_id,stocktake_type_id,comments,rel_id) VALUES(@name,@warehouse_id,1,@no_count,NOW(),@user_id,@stocktake_type,@comments,@rel_id); SELECT LAST_INSERT_ID();"
        cmd.Parameters.AddWithValue("@name", name)
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@no_count", no_count)
        cmd.Parameters.AddWithValue("@user_id", user_id)
        cmd.Parameters.AddWithValue("@stocktake_type", stocktake_type)
        cmd.Parameters.AddWithValue("@comments", comments)
        cmd.Parameters.AddWithValue("@rel_id", rel_stktk)
        Dim stocktake_id As Integer = ModelMain._execScalar(cmd)

        If no_count > 1 Then
            cmd.Parameters.Clear()
            ' The new count starts from a copy of every detail line of the related count. For
            ' example, with rel_stktk 15 and a new id of 20, each row of count 15 is inserted
            ' again with stocktake_id 20, keeping its location, product, quantity, user, date and
            ' comments. Both ids are Integers joined into the SQL text.
            cmd.CommandText = "INSERT INTO stocktake_detail (stocktake_id, location_name, product_id, quantity, user_id, date_created,comments)
                                    SELECT 
                                    " & stocktake_id & " as 'stocktake_id',
                                    sd.location_name,
                                    sd.product_id,
                                    sd.quantity,
                                    sd.user_id,
                                    sd.date_created,
                                    sd.comments
                                    FROM stocktake_detail as sd
                                    WHERE sd.stocktake_id = " & rel_stktk & ";"
            ModelMain._InsertUpdateData(cmd)
        Else
            ' The first count freezes the warehouse's stock per product, which the conciliation
            ' compares the counts with.
            cmd.Parameters.Clear()
            ' Quantities are summed per product across all of the warehouse's locations in the
            ' view. A product held at two locations with 4 and 6 units gives one freeze row of 10.
            cmd.CommandText = "INSERT INTO stocktake_freeze (stocktake_id, product_id, quantity) SELECT @stocktake_id, product_id, SUM(quantity) FROM mu_v_product_to_location WHERE warehouse_id = @warehouse_id GROUP BY product_id;"
            cmd.Parameters.AddWithValue("@stocktake_id", stocktake_id)
            cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
            ModelMain._InsertUpdateData(cmd)
        End If
        MsgBox("Nuevo Conteo Creado", MsgBoxStyle.Information, "Aviso")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Counts the headers with status 1 for the given warehouse and count number. Any non-zero
    ''' count returns True.
    ''' </summary>
    Private Function _Exist(warehouse_id As Object, no_count As Object) As Boolean
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT COUNT(*) as cont FROM stocktake_header WHERE warehouse_id = @warehouse_id AND count = @no_count AND stocktake_status_id = 1;"
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@no_count", no_count)
        Dim cont As Integer = ModelMain._execScalar(cmd)

        If cont > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Choosing 2 lists first counts and choosing 3 lists second counts, each as possible parents
    ''' for the new count. Other selections change nothing here.
    ''' </summary>
    Private Sub NoCountCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles NoCountCB.SelectedValueChanged
        If FlagLbl.Text = 1 Then
            Dim selection As Integer = Val(NoCountCB.SelectedItem.ToString)
            If selection = 2 Then
                Label6.Visible = True
                ReliDCB.Visible = True
                Dim cmdSC1 As New MySqlCommand
                Dim dsSC1 As New DataSet

                ' The list is not filtered by warehouse and includes headers with status 1 or 2.
                ' The placeholder id is the text '0', which Button1_Click converts to the integer
                ' 0 when it reads SelectedValue.
                cmdSC1.CommandText = "SELECT
									'0' AS 'stocktake_id',
									'---' AS 'stocktake_name' UNION
								SELECT
												sh.stocktake_id,
												sh.`name` AS 'stocktake_name' 
								FROM
												stocktake_header as sh
								WHERE sh.stocktake_status_id IN ( 1,2 ) and  sh.count = 1;"

                dsSC1 = ModelMain._GetDataSet(cmdSC1, "ds_warehouse_list")

                With ReliDCB
                    .DataSource = dsSC1.Tables(0)
                    .DisplayMember = "stocktake_name"
                    .ValueMember = "stocktake_id"
                    .SelectedIndex = 0
                End With
            ElseIf selection = 3 Then
                Label6.Visible = True
                ReliDCB.Visible = True
                Dim cmdSC1 As New MySqlCommand
                Dim dsSC1 As New DataSet

                ' Same as the branch for 2, but it offers headers with count 2, so a third count
                ' links to a second count.
                cmdSC1.CommandText = "SELECT
									'0' AS 'stocktake_id',
									'---' AS 'stocktake_name' UNION
								SELECT
												sh.stocktake_id,
												sh.`name` AS 'stocktake_name' 
								FROM
												stocktake_header as sh
								WHERE sh.stocktake_status_id IN ( 1,2 ) and  sh.count = 2;"

                dsSC1 = ModelMain._GetDataSet(cmdSC1, "ds_warehouse_list")

                With ReliDCB
                    .DataSource = dsSC1.Tables(0)
                    .DisplayMember = "stocktake_name"
                    .ValueMember = "stocktake_id"
                    .SelectedIndex = 0
                End With
            End If
        End If
    End Sub
End Class
