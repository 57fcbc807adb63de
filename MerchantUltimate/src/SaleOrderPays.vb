Imports MySqlConnector
''' <summary>
''' Payments of a sale order. The caller hands in the order's payments (dtPagos: payment_name,
''' mount, FormaPago) and their Total; Agregar adds a payment of the chosen form, rows can be
''' deleted in the grid, and Aceptar sets PagosAgregados when at least one payment is left, so the
''' caller replaces the order's payments with dtPagos.
''' </summary>
Public Class SaleOrderPays
    Public SaleOrderID As Integer
    Public Total As Double
    Public UserId As String
    Public dtPagos As DataTable
    Public PagosAgregados As Boolean = False

    Private Sub SaleOrderPays_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SaleOrderIdLbl.Text = "#SO: " & SaleOrderID
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT payment_id, payment_name FROM sale_order_payment_list ORDER BY payment_name"
        With PaymentIdCB
            .DataSource = _GetDataSet(cmd, "ds_payment_list").Tables(0)
            .DisplayMember = "payment_name"
            .ValueMember = "payment_id"
            .SelectedIndex = 0
        End With

        DataGridView1.DataSource = dtPagos
        DataGridView1.Columns("FormaPago").Visible = False
        TotalLbl.Text = "Total: " & Format(Total, "#,##0.00")
    End Sub

    Private Sub BtnAgregar_Click(sender As Object, e As EventArgs) Handles BtnAgregar.Click
        If Not IsNumeric(MountTxt.Text) OrElse CDbl(MountTxt.Text) <= 0 Then
            MsgBox("Escriba el monto del pago", MsgBoxStyle.Information, "Aviso")
            MountTxt.Focus()
            Exit Sub
        End If
        Dim newrow As DataRow = dtPagos.NewRow()
        newrow("payment_name") = PaymentIdCB.Text
        newrow("mount") = CDbl(MountTxt.Text)
        newrow("FormaPago") = CInt(PaymentIdCB.SelectedValue)
        dtPagos.Rows.Add(newrow)
        MountTxt.Text = ""
        _getTotal()
    End Sub

    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As EventArgs) Handles DataGridView1.UserDeletedRow, DataGridView1.CellEndEdit
        _getTotal()
    End Sub

    Private Sub _getTotal()
        Total = 0
        For Each Row As DataRow In dtPagos.Rows
            If Row.RowState <> DataRowState.Deleted Then Total += Row("mount")
        Next
        TotalLbl.Text = "Total: " & Format(Total, "#,##0.00")
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        ' Rows deleted in the grid leave the table here, so the caller reads only the payments kept.
        dtPagos.AcceptChanges()
        PagosAgregados = dtPagos.Rows.Count > 0
        Me.Close()
    End Sub

End Class
