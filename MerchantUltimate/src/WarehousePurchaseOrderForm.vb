''' <summary>
''' Warehouse reception of a purchase order. WarehousePurchaseOrderList sets SourceLBL "0" and the
''' order id in PurchaseOrderIdTXT before Show; the lines load with what is still pending. Recibir
''' asks for the location (WarehousePurchaseOrderRecLocationList writes location_id), enters each
''' typed quantity there as new stock (_ProductStockUpdate, move type 1), and marks lines and
''' order Completa (2) or Incompleta (3).
''' </summary>
Public Class WarehousePurchaseOrderForm

    ''' <summary>
    ''' Reception location chosen in WarehousePurchaseOrderRecLocationList; 0 until one is chosen.
    ''' </summary>
    Public location_id As Integer = 0

    Private Sub WarehousePurchaseOrderForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' As in WarehouseTransferForm, "0" opens an existing order; there are no new orders here.
        If SourceLBL.Text = 0 Then _loadPurchaseOrder()
    End Sub

    Public Sub _loadPurchaseOrder()
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT supplier_name, reference, status_name FROM mu_v_getPurchaseOrderHeaderByID WHERE purchase_order_id = @purchase_order_id"
        cmd.Parameters.AddWithValue("@purchase_order_id", PurchaseOrderIdTXT.Text)
        Dim dtHeader As DataTable = _GetDataTable(cmd)
        If dtHeader Is Nothing Then
            MsgBox("No existe la orden de compra " & PurchaseOrderIdTXT.Text, MsgBoxStyle.Critical, "Error")
            Button1.Enabled = False
            Exit Sub
        End If
        SupplierLbl.Text = dtHeader.Rows(0)("supplier_name").ToString
        ReferenceLbl.Text = dtHeader.Rows(0)("reference").ToString
        StatusLbl.Text = dtHeader.Rows(0)("status_name").ToString

        Dim cmdDetail As New MySqlConnector.MySqlCommand
        ' "recibir" is the only column typed in: the pieces received now, 0 by default.
        cmdDetail.CommandText = "SELECT d.purchase_order_detail_id, d.product_id, p.seller_sku, p.product_name, d.quantity, d.quantity_received, d.quantity - d.quantity_received AS pendiente, 0 AS recibir FROM purchase_order_detail AS d INNER JOIN product AS p ON p.product_id = d.product_id WHERE d.purchase_order_id = @purchase_order_id AND d.purchase_order_status_id <> 4 ORDER BY d.purchase_order_detail_id"
        cmdDetail.Parameters.AddWithValue("@purchase_order_id", PurchaseOrderIdTXT.Text)
        Dim ds As DataSet = _GetDataSet(cmdDetail, "ds_po_detail")
        DataGridView1.DataSource = ds.Tables(0)
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.ReadOnly = (col.Name <> "recibir")
        Next
        GroupBox2.Text = "Items: " & ds.Tables(0).Rows.Count
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim lines As Integer = 0
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim qty As Integer
            If Not Integer.TryParse(row.Cells("recibir").Value.ToString, qty) OrElse qty < 0 OrElse qty > row.Cells("pendiente").Value Then
                MsgBox("Cantidad invalida para " & row.Cells("seller_sku").Value & ": recibir de 0 a " & row.Cells("pendiente").Value, MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
            If qty > 0 Then lines += 1
        Next
        If lines = 0 Then
            MsgBox("Escriba las piezas a recibir", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        location_id = 0
        WarehousePurchaseOrderRecLocationList.ShowDialog()
        If location_id = 0 Then
            MsgBox("No se selecciono la ubicacion de recepcion", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        _receivePurchaseOrder()
        MsgBox("Se recibio correctamente la orden de compra: " & PurchaseOrderIdTXT.Text, MsgBoxStyle.OkOnly)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Enters each line's "recibir" pieces at location_id and updates the lines and the order.
    ''' </summary>
    Public Sub _receivePurchaseOrder()
        Dim po_id As Integer = CInt(PurchaseOrderIdTXT.Text)
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim qty As Integer = CInt(row.Cells("recibir").Value)
            If qty <= 0 Then Continue For

            _ProductStockUpdate(row.Cells("product_id").Value, qty, 1, po_id, "OC:" & po_id & " - " & ReferenceLbl.Text, 0, location_id)

            Dim cmd As New MySqlConnector.MySqlCommand
            cmd.CommandText = "UPDATE purchase_order_detail SET quantity_received = quantity_received + @quantity, reception_date = NOW(), purchase_order_status_id = IF(quantity_received >= quantity, 2, 3) WHERE purchase_order_detail_id = @purchase_order_detail_id"
            cmd.Parameters.AddWithValue("@quantity", qty)
            cmd.Parameters.AddWithValue("@purchase_order_detail_id", row.Cells("purchase_order_detail_id").Value)
            _InsertUpdateData(cmd)
        Next

        Dim cmdPending As New MySqlConnector.MySqlCommand
        cmdPending.CommandText = "SELECT COUNT(*) FROM purchase_order_detail WHERE purchase_order_id = @purchase_order_id AND purchase_order_status_id <> 4 AND quantity_received < quantity"
        cmdPending.Parameters.AddWithValue("@purchase_order_id", po_id)
        If CInt(_execScalar(cmdPending)) = 0 Then
            _updPurchaseOrderHeaderStatus(po_id, 2)
        Else
            _updPurchaseOrderHeaderStatus(po_id, 3)
        End If
    End Sub

    ''' <summary>
    ''' The list reuses the default instance for each order, so a closed form is released and the
    ''' next order loads afresh (as WarehouseTransferForm does).
    ''' </summary>
    Private Sub WarehousePurchaseOrderForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
