''' <summary>
''' One shipping plan (shipping_plan_header/detail) opened from WarehouseShippingPlanList, which
''' sets ShippingPlanIDLbl before Show. Guardar writes the new appointment date and the external
''' reference the list shows (date_appointment_change, external_reference), then closes.
''' </summary>
Public Class WarehouseShippingPlanDetail

    ''' <summary>
    ''' Runs each time a new instance loads, so every opening of a plan reads the database again
    ''' instead of reusing values from the last plan shown.
    ''' </summary>
    Private Sub WarehouseShippingPlanDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _loadShippingPlan()
    End Sub

    ''' <summary>
    ''' Fills the header labels from one shipping_plan_header row and the grid from that plan's
    ''' shipping_plan_detail rows. Both queries take the plan id from ShippingPlanIDLbl as text, so
    ''' the label must already hold it when this runs.
    ''' </summary>
    Public Sub _loadShippingPlan()
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT sph.shipment_id, CONCAT(lis.reference,'/',lis.location_name) AS source_location_reference, CONCAT(lid.reference,'/',lid.location_name) AS destination_location_reference, sph.date_appointment, sph.date_appointment_change, sph.external_reference FROM shipping_plan_header AS sph LEFT JOIN mu_v_locationinfo AS lis ON lis.location_id = sph.source_location_id LEFT JOIN mu_v_locationinfo AS lid ON lid.location_id = sph.destination_location_id WHERE sph.shipping_plan_id = @shipping_plan_id"
        cmd.Parameters.AddWithValue("@shipping_plan_id", ShippingPlanIDLbl.Text)
        Dim dt As DataTable = _GetDataTable(cmd)
        ' Only a Nothing table stops the load here, and disabling Button1 keeps Guardar from
        ' writing to a plan that could not be read.
        If dt Is Nothing Then
            MsgBox("No existe el plan de envio " & ShippingPlanIDLbl.Text, MsgBoxStyle.Critical, "Error")
            Button1.Enabled = False
            Exit Sub
        End If
        Dim header As DataRow = dt.Rows(0)
        ShipmentIDLbl.Text = header("shipment_id").ToString
        ' With a missed LEFT JOIN, CONCAT returns NULL and DBNull prints as empty, so that side of
        ' the arrow shows blank.
        RouteLbl.Text = header("source_location_reference").ToString & " -> " & header("destination_location_reference").ToString
        AppointmentLbl.Text = header("date_appointment").ToString
        ExternalReferenceTxt.Text = header("external_reference").ToString
        ' The picker starts on the changed appointment if one was saved, else on the original one.
        ' With both NULL it keeps its current value.
        If Not IsDBNull(header("date_appointment_change")) Then
            DateTimePicker1.Value = header("date_appointment_change")
        ElseIf Not IsDBNull(header("date_appointment")) Then
            DateTimePicker1.Value = header("date_appointment")
        End If

        Dim cmdDetail As New MySqlConnector.MySqlCommand
        cmdDetail.CommandText = "SELECT d.product_id, p.seller_sku, d.product_external_reference, p.product_name, d.quantity_shipped, d.quantity_received, d.quantity_incase, d.in_stock FROM shipping_plan_detail AS d LEFT JOIN product AS p ON p.product_id = d.product_id WHERE d.shipping_plan_id = @shipping_plan_id ORDER BY d.id"
        cmdDetail.Parameters.AddWithValue("@shipping_plan_id", ShippingPlanIDLbl.Text)
        Dim ds As DataSet = _GetDataSet(cmdDetail, "ds_plan_detail")
        DataGridView1.DataSource = ds.Tables(0)
        ' The count is of detail rows returned, not of quantities shipped or received.
        GroupBox2.Text = "Items: " & ds.Tables(0).Rows.Count
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _saveShippingPlan()
        ' The message and Dispose follow straight after the save, and the form is not reloaded, so
        ' what is on screen is what was sent.
        MsgBox("Se guardo correctamente el plan de envio: " & ShippingPlanIDLbl.Text, MsgBoxStyle.OkOnly)
        Me.Dispose()
    End Sub

    Public Sub _saveShippingPlan()
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Only the day changes; the appointment keeps its hour.
        cmd.CommandText = "UPDATE shipping_plan_header SET date_appointment_change = TIMESTAMP(@new_date, TIME(IFNULL(date_appointment, '00:00:00'))), external_reference = @external_reference WHERE shipping_plan_id = @shipping_plan_id"
        ' If date_appointment is NULL, IFNULL supplies midnight, so the saved change falls at
        ' 00:00 of the picked day.
        cmd.Parameters.AddWithValue("@new_date", DateTimePicker1.Value.Date)
        cmd.Parameters.AddWithValue("@external_reference", ExternalReferenceTxt.Text)
        cmd.Parameters.AddWithValue("@shipping_plan_id", ShippingPlanIDLbl.Text)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' The list reuses the default instance for each plan, so a closed detail is released and the
    ''' next plan loads afresh.
    ''' </summary>
    Private Sub WarehouseShippingPlanDetail_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
