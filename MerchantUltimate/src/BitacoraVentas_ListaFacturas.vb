Imports MySqlConnector
''' <summary>
''' Lists the Listo documents of one order: its invoices (Tipo.Factura, invoice type 1) or its
''' credit notes (Tipo.Notas, invoice type 7), from the customer's folios, as the log counts them
''' in Total_facturas / Total_notas. The caller sets sale_order_id, customer_id and _Tipo first.
''' </summary>
Public Class BitacoraVentas_ListaFacturas
    Public Enum Tipo
        Factura
        Notas
    End Enum

    Public sale_order_id As String
    Public customer_id As String
    Public _Tipo As Tipo = Tipo.Factura

    Private Sub BitacoraVentas_ListaFacturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = If(_Tipo = Tipo.Factura, "Facturas", "Notas de credito") & " - SO: " & sale_order_id

        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT a.serie AS 'Serie', a.folio AS 'Folio', a.UUID AS 'Uuid', a.reference_order_number AS 'OrdenCanal', a.invoice_client_name AS 'Cliente',
                                  a.invoice_subtotal AS 'Subtotal', a.invoice_iva AS 'Iva', a.invoice_total AS 'Total', a.status AS 'Estatus',
                                  d.user_fullname AS 'Usuario', a.date_created AS 'Fecha', a.invoice_pdf_url AS 'PDF', a.invoice_xml_url AS 'XML'
                           FROM listo_request AS a
                           INNER JOIN sale_order_folio_listo AS b ON a.serie = b.serie AND a.folio = b.folio AND b.id_customer = @customer_id AND b.invoice_type_id = @invoice_type_id
                           LEFT JOIN `user` AS d ON d.user_id = a.user_id
                           WHERE a.sale_order_id = @sale_order_id ORDER BY a.date_created DESC"
        cmd.Parameters.AddWithValue("@customer_id", customer_id)
        cmd.Parameters.AddWithValue("@invoice_type_id", If(_Tipo = Tipo.Factura, 1, 7))
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Dim ds As DataSet = _GetDataSet(cmd, "ds_invoice_list")
        GroupBox2.Text = "Total de Registros: " & ds.Tables(0).Rows.Count
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' The logs open the shared instance as a dialog; disposing it on close makes the next open
    ''' list the order it is given.
    ''' </summary>
    Private Sub BitacoraVentas_ListaFacturas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
