''' <summary>
''' Request log summary: per day and origin, how many requests the program logged in
''' pcg_request (ModelMain._addRequestTrack), for how many orders and users. A double-click opens
''' that day's requests of that origin in TrackingLog.
''' </summary>
Public Class Log

    Private Sub Log_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT '--Todos--' AS 'source' UNION SELECT DISTINCT source FROM pcg_request WHERE source IS NOT NULL ORDER BY 1"
        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_source_list")

        With SourceCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "source"
            .ValueMember = "source"
            .SelectedIndex = 0
        End With

        ' AddDays(0) leaves the value unchanged, so both pickers start on today and a first search
        ' covers only the current day.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(0)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()

        ' Only the date parts are compared, so a range whose start and end fall on the same day
        ' passes.
        If DateTimePicker1.Value.Date > DateTimePicker2.Value.Date Then
            MsgBox("La fecha final debe ser posterior a la inicial.")
            Exit Sub
        End If

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' The range is half-open: for day 1 to day 3 it keeps rows from day 1 at 00:00 up to, but
        ' not including, day 4 at 00:00, so the whole last day counts.
        _sqlCmd.CommandText = "SELECT DATE(date_created) AS fecha, source, COUNT(*) AS peticiones, COUNT(DISTINCT sale_order_id) AS pedidos, COUNT(DISTINCT user_id) AS usuarios, MIN(date_created) AS primera, MAX(date_created) AS ultima " &
            "FROM pcg_request WHERE date_created >= @fecha1 AND date_created < @fecha2 + INTERVAL 1 DAY"
        _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
        _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)

        If SourceCB.SelectedIndex > 0 Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND source = @source"
            _sqlCmd.Parameters.AddWithValue("@source", SourceCB.SelectedValue)
        End If

        ' Rows are ordered newest day first, and within a day the origin with the most requests
        ' comes first.
        _sqlCmd.CommandText = _sqlCmd.CommandText & " GROUP BY DATE(date_created), source ORDER BY 1 DESC, 3 DESC"

        _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_log")

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A double-click on the header row gives RowIndex -1.
        If e.RowIndex < 0 Then Exit Sub
        ' fecha comes from DATE(date_created), so both TrackingLog pickers get the same whole day.
        Dim _fecha As Date = DataGridView1.CurrentRow.Cells("fecha").Value
        ' Using this form's own MdiParent makes the detail log open in the same main window as
        ' this summary.
        TrackingLog.MdiParent = Me.MdiParent
        TrackingLog.Show()
        TrackingLog.SearchTxt.Text = ""
        TrackingLog.SourceCB.SelectedValue = DataGridView1.CurrentRow.Cells("source").Value
        TrackingLog.chb_FilterByDate.Checked = True
        TrackingLog.DateTimePicker1.Value = _fecha
        TrackingLog.DateTimePicker2.Value = _fecha
        ' Every filter is set before _Search, so the search runs with this row's origin and day.
        TrackingLog._Search()
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "log_resumen")
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

End Class
