Imports MySqlConnector
''' <summary>
''' Asks why the ticked purchase orders are cancelled. Aceptar hands the chosen type and the
''' reason to PurchaseOrderList (ex_cancel_type_id, ex_cancel_reason); closing without it leaves
''' the type at 0, which PurchaseOrderList takes as no cancellation.
''' </summary>
Public Class PurchaseOrderCancelList

    Private Sub PurchaseOrderCancelList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PurchaseOrderList.ex_cancel_type_id = 0
        PurchaseOrderList.ex_cancel_reason = ""

        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT action_order, action_name FROM merchant_action WHERE action_active = 1 AND action_form = 'PurchaseOrderCancelList' ORDER BY action_order"
        With CancelTypeCB
            .DataSource = _GetDataSet(cmd, "ds_cancel_list").Tables(0)
            .DisplayMember = "action_name"
            .ValueMember = "action_order"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PurchaseOrderList.ex_cancel_type_id = CInt(CancelTypeCB.SelectedValue)
        ' Without a written reason the chosen type's name is kept as the reason.
        PurchaseOrderList.ex_cancel_reason = If(Len(ReasonTxt.Text) > 0, ReasonTxt.Text, CancelTypeCB.Text)
        Me.Dispose()
    End Sub

End Class
