''' <summary>
''' Log detail: what happened to orders, in time order: their status changes
''' (sale_order_tracking, origin "Estatus") and the requests the program logged for them
''' (pcg_request). A double-click shows the row's request and response below the grid.
''' </summary>
Public Class TrackingLog

    Private Sub TrackingLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' 'Estatus' is added by hand because status changes come from sale_order_tracking, not
        ' pcg_request. _Search treats SelectedIndex 0, which is selected below, as "all origins"
        ' and reads any other entry by its text.
        _sqlCmd.CommandText = "SELECT '--Todos--' AS 'source' UNION SELECT 'Estatus' UNION SELECT DISTINCT source FROM pcg_request WHERE source IS NOT NULL ORDER BY 1"
        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_source_list")

        With SourceCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "source"
            .ValueMember = "source"
            .SelectedIndex = 0
        End With

        ' The pickers default to today and tomorrow. They only take effect when chb_FilterByDate
        ' is ticked, and _Search then counts the end day as a whole day.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        Dim _source As String = SourceCB.Text
        Dim _filter_status As String = ""
        Dim _filter_request As String = ""

        ' Order numbers separated by commas, one parameter each.
        If SearchTxt.Text <> "" Then
            ' Each comma-separated order number gets its own trimmed parameter. For example, "100,
            ' 205" gives @so0='100' and @so1='205' and the clause "IN (@so0,@so1)". Because both
            ' halves of the union share one command, the same parameters serve both filters.
            Dim _ids As String() = SearchTxt.Text.Split(","c)
            Dim _in As String = ""
            For p As Integer = 0 To _ids.Length - 1
                _in = _in & If(p > 0, ",", "") & "@so" & p
                _sqlCmd.Parameters.AddWithValue("@so" & p, _ids(p).Trim)
            Next
            _filter_status = _filter_status & " AND t.sale_order_id IN (" & _in & ")"
            _filter_request = _filter_request & " AND r.sale_order_id IN (" & _in & ")"
        End If

        If chb_FilterByDate.Checked = True Then
            ' Both dates are cut to midnight and the upper bound is "< end + 1 day", so the whole
            ' end day is included. For example, picking the 1st and the 2nd keeps rows from 00:00
            ' on the 1st up to 23:59:59 on the 2nd.
            _filter_status = _filter_status & " AND t.date_created >= @fecha1 AND t.date_created < @fecha2 + INTERVAL 1 DAY"
            _filter_request = _filter_request & " AND r.date_created >= @fecha1 AND r.date_created < @fecha2 + INTERVAL 1 DAY"
            _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
            _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)
        End If

        ' Both selects return the same seven columns in the same order, so they can be joined with
        ' UNION ALL. The status half fills request_str and response_str with empty strings, so
        ' double-clicking a status row clears both detail boxes.
        Dim _status As String = "SELECT t.date_created, t.sale_order_id, 'Estatus' AS source, s.status_name AS detail, '' AS request_str, '' AS response_str, u.user_name " &
            "FROM sale_order_tracking t LEFT JOIN sale_order_status s ON s.sale_order_status_id = t.sale_order_status_id LEFT JOIN `user` u ON u.user_id = t.user_id WHERE 1=1" & _filter_status
        Dim _requests As String = "SELECT r.date_created, r.sale_order_id, r.source, r.purchase_order_id AS detail, r.request_str, r.response_str, u.user_name " &
            "FROM pcg_request r LEFT JOIN `user` u ON u.user_id = r.user_id WHERE 1=1" & _filter_request

        ' "Estatus" lists only the status changes, any other origin only its requests.
        If SourceCB.SelectedIndex <= 0 Then
            _sqlCmd.CommandText = _status & " UNION ALL " & _requests
        ElseIf _source = "Estatus" Then
            _sqlCmd.CommandText = _status
        Else
            ' Only the request half can be filtered by origin. Any origin other than 'Estatus' is
            ' matched against pcg_request.source through the @source parameter.
            _sqlCmd.CommandText = _requests & " AND r.source = @source"
            _sqlCmd.Parameters.AddWithValue("@source", _source)
        End If
        ' ORDER BY 1 sorts on date_created, the first column of every variant, so the combined
        ' result forms one time-ordered list.
        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY 1"

        ' The detail boxes are cleared so they don't keep showing a row from the previous result.
        RequestTxt.Text = ""
        ResponseTxt.Text = ""
        _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_trackinglog")

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A RowIndex of -1 means the header was double-clicked; the detail is read from the
        ' current row only for data rows.
        If e.RowIndex < 0 Then Exit Sub
        RequestTxt.Text = DataGridView1.CurrentRow.Cells("request_str").Value.ToString
        ResponseTxt.Text = DataGridView1.CurrentRow.Cells("response_str").Value.ToString
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "log_detalle")
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Every row's "chk" cell is ticked; these ticks mark the rows that Button5 passes to
        ' _ExportCheckedRows.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        ' Clears the "chk" tick on every row.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

End Class
