''' <summary>
''' Selection dialog. With EsCancelacion = True it lists the cancellation reasons and returns the
''' chosen reason's text in Cancel_Reason; with EsCancelacion = False it lists the active carriers
''' and returns the chosen carrier_id. Cancel_Reason is "" when nothing was chosen.
''' </summary>
Public Class WarehouseCancelationList
    Public EsCancelacion As Boolean = True
    Public Cancel_Reason As String = ""

    ' The default instance is shown again and again (My.Forms), so the list is refilled each time
    ' the dialog becomes visible, after the caller has set EsCancelacion.
    Private Sub WarehouseCancelationList_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Cancel_Reason = ""
        Dim cmd As New MySqlConnector.MySqlCommand
        If EsCancelacion Then
            Me.Text = "Motivo de Cancelacion"
            Label1.Text = "Motivo:"
            cmd.CommandText = "SELECT action_name AS id, action_name AS name FROM merchant_action WHERE action_active = 1 AND action_form = 'WarehouseCancelationList' ORDER BY action_order;"
        Else
            Me.Text = "Paqueteria"
            Label1.Text = "Paqueteria:"
            cmd.CommandText = "SELECT carrier_id AS id, carrier_name AS name FROM carrier WHERE active = 1 ORDER BY carrier_name;"
        End If
        Dim ds As DataSet = _GetDataSet(cmd, "ds_list")
        With ListBox1
            .DataSource = ds.Tables(0)
            .DisplayMember = "name"
            .ValueMember = "id"
            .SelectedIndex = -1
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex < 0 Then
            MsgBox("Seleccione un valor de la lista", MsgBoxStyle.Exclamation, "Aviso")
            Exit Sub
        End If
        Cancel_Reason = ListBox1.SelectedValue.ToString()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        Button1.PerformClick()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Cancel_Reason = ""
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
