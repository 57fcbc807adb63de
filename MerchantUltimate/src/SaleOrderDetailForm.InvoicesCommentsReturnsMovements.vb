' Fills four read-only grids on the sale order detail form from MySQL: invoices, comments, returns
' and payment movements. They are keyed either by the sale order id in SaleOrderIdTxt or by the
' channel order number in ReferenceOrderTxt. Each loader clears its grid's columns and data
' source, runs a parameterized MySqlCommand through _GetDataSet or _GetDataTable, and usually
' stops early when no rows come back. It then builds a fixed column set whose DataPropertyName
' values match the query's column aliases and binds the result table. _loadReturnsInfo calls
' _loadComments when an order has no returns, and _loadMovements also totals the bound rows into a
' balance and a commission percentage.
Imports MySqlConnector
Imports Telerik.WinControls.UI

Partial Public Class SaleOrderDetailForm
    Inherits RadForm

    'invoice
    Public Sub _loadInvoice(customer_id)
        ' _loadInvoice lists the invoice requests recorded for the current sale order, limited to
        ' the serie/folio pairs registered for the given customer_id. customer_id is untyped and
        ' goes straight into the query parameter.
        Dim dss_invoice As DataSet
        Dim xsql As String
        Dim xcmdb As New MySqlCommand()
        Dim xcountRows As Integer
        ' The sale order id is read as text from the form and sent as a string parameter; MySQL
        ' compares it against sale_order_id.
        Dim xsale_order_id = SaleOrderIdTxt.Text
        'invoice
        'CLEANING
        DataGridView3.Columns.Clear()
        ' Columns are removed before the data source is detached so the grid starts from nothing.
        ' If the query then returns no rows, the grid stays empty and GroupBox14 keeps its
        ' previous count text.
        DataGridView3.DataSource = Nothing
        ' The inner join to sale_order_folio_listo matches on both serie and folio plus the
        ' customer, so an invoice appears only when that pair is registered for this customer. If
        ' several folio rows match, the invoice appears once per match. All three joins are inner,
        ' so an invoice with no matching invoice type or user row is not listed.
        xsql = "SELECT  a.sale_order_id,
        a.invoice_invoice_id as Invoice_id,
        a.serie as Serie,
        a.folio as Folio,
        a.UUID as Uuid,
        a.reference_order_number as OrdenCanal,
        a.invoice_client_name as Cliente,
        a.invoice_subtotal as Subtotal,
        a.invoice_iva as Iva,
        a.invoice_total as Total,
        d.user_fullname as Usuario,
        a.date_created as Fecha_Facturacion,
        c.invoice_type_name as tipo,
        a.status as Estatus,
        a.invoice_pdf_url as PDF,
        a.invoice_xml_url as XML
        FROM listo_request as a
        inner join sale_order_folio_listo as b on a.serie = b.serie and a.folio = b.folio and b.id_customer = @customer_id" &
            " inner join listo_invoice_type as c on b.invoice_type_id = c.invoice_type_id "

        xsql = xsql + "  inner join user as d on a.user_id=d.user_id"

        ' Newest invoices come first because rows are sorted by date_created descending.
        xsql = xsql + " WHERE a.sale_order_id = @sale_order_id ORDER BY a.date_created DESC"
        xcmdb.CommandText = xsql
        xcmdb.Parameters.AddWithValue("@customer_id", customer_id)
        xcmdb.Parameters.AddWithValue("@sale_order_id", xsale_order_id)
        ' Only the first table of the returned DataSet is counted and bound.
        dss_invoice = _GetDataSet(xcmdb, "ds_invoice_info")
        xcountRows = dss_invoice.Tables(0).Rows.Count
        ' With zero rows, none of the column setup below runs.
        If xcountRows <= 0 Then
            Exit Sub
        End If


        GroupBox14.Text = "Total de Registros: " & xcountRows
        ' Automatic columns are off, so only the 16 columns defined below are shown. Each
        ' DataPropertyName must name a column alias from the query, or that column is left
        ' unfilled.
        DataGridView3.AutoGenerateColumns = False
        DataGridView3.ColumnCount = 16
        'CREATE HERE COLUMN
        DataGridView3.Columns(0).Name = "sale_order_id"
        DataGridView3.Columns(0).HeaderText = "#SO_ID"
        DataGridView3.Columns(0).DataPropertyName = "sale_order_id"
        DataGridView3.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(0).ReadOnly = True

        DataGridView3.Columns(1).Name = "invoice_id"
        DataGridView3.Columns(1).HeaderText = "Invoice_Id"
        DataGridView3.Columns(1).DataPropertyName = "invoice_id"
        DataGridView3.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(1).ReadOnly = True

        DataGridView3.Columns(2).Name = "serie"
        DataGridView3.Columns(2).HeaderText = "Serie"
        DataGridView3.Columns(2).DataPropertyName = "serie"
        DataGridView3.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(2).ReadOnly = True

        DataGridView3.Columns(3).Name = "folio"
        DataGridView3.Columns(3).HeaderText = "Folio"
        DataGridView3.Columns(3).DataPropertyName = "folio"
        DataGridView3.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(3).ReadOnly = True

        DataGridView3.Columns(4).Name = "UUID"
        DataGridView3.Columns(4).HeaderText = "Uuid"
        DataGridView3.Columns(4).DataPropertyName = "UUID"
        DataGridView3.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(4).ReadOnly = True

        DataGridView3.Columns(5).Name = "OrdenCanal"
        DataGridView3.Columns(5).HeaderText = "OrdenCanel"
        DataGridView3.Columns(5).DataPropertyName = "OrdenCanal"
        DataGridView3.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(5).ReadOnly = True

        DataGridView3.Columns(6).Name = "Cliente"
        DataGridView3.Columns(6).HeaderText = "Cliente"
        DataGridView3.Columns(6).DataPropertyName = "Cliente"
        DataGridView3.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(6).ReadOnly = True

        DataGridView3.Columns(7).Name = "Subtotal"
        DataGridView3.Columns(7).HeaderText = "Subtotal"
        DataGridView3.Columns(7).DataPropertyName = "Subtotal"
        DataGridView3.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(7).ReadOnly = True

        DataGridView3.Columns(8).Name = "Iva"
        DataGridView3.Columns(8).HeaderText = "Iva"
        DataGridView3.Columns(8).DataPropertyName = "Iva"
        DataGridView3.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(8).ReadOnly = True

        DataGridView3.Columns(9).Name = "Total"
        DataGridView3.Columns(9).HeaderText = "Total"
        DataGridView3.Columns(9).DataPropertyName = "Total"
        DataGridView3.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(9).ReadOnly = True

        DataGridView3.Columns(10).Name = "Usuario"
        DataGridView3.Columns(10).HeaderText = "Usuario"
        DataGridView3.Columns(10).DataPropertyName = "Usuario"
        DataGridView3.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(10).ReadOnly = True

        DataGridView3.Columns(11).Name = "Fecha_Facturacion"
        DataGridView3.Columns(11).HeaderText = "Fecha_Facturacion"
        DataGridView3.Columns(11).DataPropertyName = "Fecha_Facturacion"
        DataGridView3.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(11).ReadOnly = True

        DataGridView3.Columns(12).Name = "Tipo"
        DataGridView3.Columns(12).HeaderText = "Tipo"
        DataGridView3.Columns(12).DataPropertyName = "Tipo"
        DataGridView3.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(12).ReadOnly = True

        DataGridView3.Columns(13).Name = "Estatus"
        DataGridView3.Columns(13).HeaderText = "Estatus"
        DataGridView3.Columns(13).DataPropertyName = "Estatus"
        DataGridView3.Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView3.Columns(13).ReadOnly = True

        DataGridView3.Columns(14).Name = "PDF"
        DataGridView3.Columns(14).HeaderText = "PDF"
        DataGridView3.Columns(14).DataPropertyName = "PDF"
        DataGridView3.Columns(14).ReadOnly = True
        ' PDF and XML get a fixed 50-pixel width, and AutoSizeMode None keeps content sizing from
        ' overriding it.
        DataGridView3.Columns(14).Width = 50
        DataGridView3.Columns(14).AutoSizeMode = DataGridViewAutoSizeColumnMode.None

        DataGridView3.Columns(15).Name = "XML"
        DataGridView3.Columns(15).HeaderText = "XML"
        DataGridView3.Columns(15).DataPropertyName = "XML"
        DataGridView3.Columns(15).ReadOnly = True
        DataGridView3.Columns(15).Width = 50
        DataGridView3.Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        ' Binding comes last, after every column exists, so each field lands in its prepared
        ' column.
        DataGridView3.DataSource = dss_invoice.Tables(0)

    End Sub
    'comment
    Public Sub _loadComments()
        'clean dataview
        DataGridViewComments.Columns.Clear()
        ' _loadComments shows every comment on the current sale order, newest first, with its
        ' comment type and the author's full name.
        DataGridViewComments.DataSource = Nothing
        Dim xcmd As New MySqlCommand()
        Dim xsale_order_id = SaleOrderIdTxt.Text
        ' `key` is backquoted because KEY is a reserved word in MySQL. Both joins are inner, so a
        ' comment whose user or comment type row is missing is not listed.
        xcmd.CommandText = "SELECT
                                a.`key`,
                                a.sale_order_id,
                                a.comments,
                                a.date_created,
                                a.user_id,
                                b.user_fullname,
                                b.user_name,
                                c.comment_type
                                FROM
                                sale_order_comments AS a
                                INNER JOIN `user` AS b ON a.user_id = b.user_id
                                INNER JOIN comment_type AS c ON a.comment_type_id = c.comment_type_id
                                WHERE a.sale_order_id = @sale_order_id ORDER BY a.date_created DESC;"
        xcmd.Parameters.AddWithValue("@sale_order_id", xsale_order_id)
        ' _GetDataTable may return Nothing. That case is counted as zero rows instead of being
        ' read, and the grid is then bound to Nothing.
        Dim xdt = _GetDataTable(xcmd)
        Dim xcountRows As Integer
        If xdt Is Nothing Then
            xcountRows = 0
        Else
            xcountRows = xdt.Rows.Count
        End If
        If xcountRows < 0 Then
            Exit Sub
        End If
        ' This loader carries on with zero rows, so the label reads "Registros: 0" and the empty
        ' columns are still built.
        GroupBox18.Text = "Registros: " & xcountRows
        DataGridViewComments.AutoGenerateColumns = False
        ' Only four of the eight selected columns get grid columns. key, sale_order_id, user_id
        ' and user_name stay in the table but are not displayed.
        DataGridViewComments.ColumnCount = 4
        'CREATE HERE COLUMN
        DataGridViewComments.Columns(0).Name = "comment_type"
        DataGridViewComments.Columns(0).HeaderText = "Tipo"
        DataGridViewComments.Columns(0).DataPropertyName = "comment_type"
        DataGridViewComments.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewComments.Columns(0).ReadOnly = True

        DataGridViewComments.Columns(1).Name = "comments"
        DataGridViewComments.Columns(1).HeaderText = "Comentarios"
        DataGridViewComments.Columns(1).DataPropertyName = "comments"
        DataGridViewComments.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewComments.Columns(1).ReadOnly = True

        DataGridViewComments.Columns(2).Name = "user_fullname"
        DataGridViewComments.Columns(2).HeaderText = "Usuario"
        DataGridViewComments.Columns(2).DataPropertyName = "user_fullname"
        DataGridViewComments.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewComments.Columns(2).ReadOnly = True

        DataGridViewComments.Columns(3).Name = "date_created"
        DataGridViewComments.Columns(3).HeaderText = "Fecha"
        DataGridViewComments.Columns(3).DataPropertyName = "date_created"
        DataGridViewComments.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewComments.Columns(3).ReadOnly = True

        ' Comments are bound after the four columns exist, in the query's newest-first order.
        DataGridViewComments.DataSource = xdt

    End Sub
    'LOAD RETURNS
    Public Sub _loadReturnsInfo()
        'clean dataview
        DataGridViewReturns.Columns.Clear()
        ' _loadReturnsInfo lists return records for this order from the mu_v_returninfo view. It
        ' matches on the channel order number in ReferenceOrderTxt, not on the sale order id.
        DataGridViewReturns.DataSource = Nothing
        Dim xcmd As New MySqlCommand()
        Dim xReferenceOrderNumber = ReferenceOrderTxt.Text
        Dim ds_returns_info As DataSet
        xcmd.CommandText = "SELECT
                                a.id_return,
                                a.product_id,
                                a.seller_sku,
                                a.product_name,
                                a.supplier_name,
                                a.tracking_number,
                                a.current_status,
                                a.return_status_name,
                                a.merchandise_state_name,
                                a.reason_name,
                                a.location_reference_name,
                                a.user_fullname,
                                a.date_created
                                FROM
                                mu_v_returninfo AS a
                                WHERE
                                a.reference_order_number = @reference_order_number;"
        xcmd.Parameters.AddWithValue("@reference_order_number", xReferenceOrderNumber)
        ' The returns query has no ORDER BY, so row order is whatever the view returns.
        ds_returns_info = _GetDataSet(xcmd, "ds_returns_info")
        Dim xcountRows As Integer = ds_returns_info.Tables(0).Rows.Count
        ' When there are no returns, the comments grid is refreshed before exiting. When returns
        ' exist, _loadComments is not called from here.
        If xcountRows <= 0 Then
            _loadComments()
            Exit Sub
        End If

        GroupBox12.Text = "Registros: " & xcountRows
        DataGridViewReturns.AutoGenerateColumns = False
        ' Twelve grid columns come from thirteen selected fields. current_status is fetched but
        ' not shown; the Estatus column shows return_status_name.
        DataGridViewReturns.ColumnCount = 12
        'CREATE HERE COLUMN
        DataGridViewReturns.Columns(0).Name = "id_return"
        DataGridViewReturns.Columns(0).HeaderText = "#Id"
        DataGridViewReturns.Columns(0).DataPropertyName = "id_return"
        DataGridViewReturns.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(0).ReadOnly = True

        DataGridViewReturns.Columns(1).Name = "product_id"
        DataGridViewReturns.Columns(1).HeaderText = "Sku"
        DataGridViewReturns.Columns(1).DataPropertyName = "product_id"
        DataGridViewReturns.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(1).ReadOnly = True

        DataGridViewReturns.Columns(2).Name = "seller_sku"
        DataGridViewReturns.Columns(2).HeaderText = "SellerSku"
        DataGridViewReturns.Columns(2).DataPropertyName = "seller_sku"
        DataGridViewReturns.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(2).ReadOnly = True

        DataGridViewReturns.Columns(3).Name = "product_name"
        DataGridViewReturns.Columns(3).HeaderText = "Item"
        DataGridViewReturns.Columns(3).DataPropertyName = "product_name"
        ' product_name and supplier_name have no AutoSizeMode set, so they keep the grid's default
        ' sizing while the other columns fit their displayed cells.
        DataGridViewReturns.Columns(3).ReadOnly = True

        DataGridViewReturns.Columns(4).Name = "supplier_name"
        DataGridViewReturns.Columns(4).HeaderText = "Proveedor"
        DataGridViewReturns.Columns(4).DataPropertyName = "supplier_name"
        DataGridViewReturns.Columns(4).ReadOnly = True

        DataGridViewReturns.Columns(5).Name = "tracking_number"
        DataGridViewReturns.Columns(5).HeaderText = "NoGuia"
        DataGridViewReturns.Columns(5).DataPropertyName = "tracking_number"
        DataGridViewReturns.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(5).ReadOnly = True

        DataGridViewReturns.Columns(6).Name = "return_status_name"
        DataGridViewReturns.Columns(6).HeaderText = "Estatus"
        DataGridViewReturns.Columns(6).DataPropertyName = "return_status_name"
        DataGridViewReturns.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(6).ReadOnly = True

        DataGridViewReturns.Columns(7).Name = "merchandise_state_name"
        DataGridViewReturns.Columns(7).HeaderText = "EstadoMercancia"
        DataGridViewReturns.Columns(7).DataPropertyName = "merchandise_state_name"
        DataGridViewReturns.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(7).ReadOnly = True

        DataGridViewReturns.Columns(8).Name = "reason_name"
        DataGridViewReturns.Columns(8).HeaderText = "Motivo"
        DataGridViewReturns.Columns(8).DataPropertyName = "reason_name"
        DataGridViewReturns.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(8).ReadOnly = True

        DataGridViewReturns.Columns(9).Name = "location_reference_name"
        DataGridViewReturns.Columns(9).HeaderText = "Almacen/Ubicacion"
        DataGridViewReturns.Columns(9).DataPropertyName = "location_reference_name"
        DataGridViewReturns.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(9).ReadOnly = True

        DataGridViewReturns.Columns(10).Name = "user_fullname"
        DataGridViewReturns.Columns(10).HeaderText = "Usuario"
        DataGridViewReturns.Columns(10).DataPropertyName = "user_fullname"
        DataGridViewReturns.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(10).ReadOnly = True

        DataGridViewReturns.Columns(11).Name = "date_created"
        DataGridViewReturns.Columns(11).HeaderText = "FechaCreacion"
        DataGridViewReturns.Columns(11).DataPropertyName = "date_created"
        DataGridViewReturns.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewReturns.Columns(11).ReadOnly = True

        DataGridViewReturns.DataSource = ds_returns_info.Tables(0)

    End Sub
    ''' <summary>
    ''' _loadMovements lists the money movements for the channel order number and then totals them.
    ''' SaleOrderIdTxt and CustomerIdLBL must both hold integer text, since CInt throws on
    ''' non-numeric strings.
    ''' </summary>
    Public Sub _loadMovements()
        'clean dataview
        MovementsDataGridView.Columns.Clear()
        MovementsDataGridView.DataSource = Nothing
        Dim xcmd As New MySqlCommand()
        Dim xSaleOrderId = CInt(SaleOrderIdTxt.Text)
        Dim ds_movements As DataSet
        Dim xCustomerId As Integer
        Dim xReferenceOrderNumber = ReferenceOrderTxt.Text
        ''CUSTOMER ID identifies
        xCustomerId = CInt(CustomerIdLBL.Text)
        ' The customer id picks the source table. 27 and any unlisted id read m_melimovements, 23
        ' reads m_liniopayments, and 53 reads m_amazonpayment.
        If xCustomerId = 27 Then
            xcmd.CommandText = "SELECT * FROM m_melimovements WHERE reference_order_number = @reference_order_number ORDER BY payment_date;"
        ElseIf xCustomerId = 23 Then
            ' The 23 and 53 queries rename their columns to payment_date, type_operation and
            ' amount. This lets the same three grid columns bind to every source.
            xcmd.CommandText = "SELECT transaction_date as 'payment_date', transaction_type as 'type_operation', quantity as 'amount' 
                                    FROM m_liniopayments WHERE order_number = @reference_order_number ORDER BY transaction_date;"
        ElseIf xCustomerId = 53 Then
            ' The hyphenated column names need backquotes in MySQL, and results are sorted by
            ' deposit date.
            xcmd.CommandText = "SELECT `deposit-date` as 'payment_date', `transaction-type` as 'type_operation', `total-amount` as 'amount' 
                                    FROM m_amazonpayment WHERE `order-id` = @reference_order_number ORDER BY `deposit-date`;"
        Else

            xcmd.CommandText = "SELECT * FROM m_melimovements WHERE reference_order_number = @reference_order_number ORDER BY payment_date;"
        End If
        xcmd.Parameters.AddWithValue("@reference_order_number", xReferenceOrderNumber)


        ds_movements = _GetDataSet(xcmd, "movements_info")
        Dim xcountRows As Integer = ds_movements.Tables(0).Rows.Count
        ' VB starts Decimal locals at zero, so xcobro begins at 0 even though only balance and
        ' xcomision are reset below.
        Dim balance As Decimal
        Dim xcomision As Decimal
        Dim xcobro As Decimal

        ' With no movements, the method exits leaving the grid empty; the balance and commission
        ' boxes keep their earlier text.
        If xcountRows <= 0 Then
            Exit Sub
        End If

        MovementsDataGridView.AutoGenerateColumns = False
        MovementsDataGridView.ColumnCount = 3
        'CREATE HERE COLUMN
        MovementsDataGridView.Columns(0).Name = "payment_date"
        MovementsDataGridView.Columns(0).HeaderText = "FechaMovimiento"
        MovementsDataGridView.Columns(0).DataPropertyName = "payment_date"
        MovementsDataGridView.Columns(0).ReadOnly = True
        MovementsDataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        MovementsDataGridView.Columns(1).Name = "type_operation"
        MovementsDataGridView.Columns(1).HeaderText = "TipoMovimiento"
        MovementsDataGridView.Columns(1).DataPropertyName = "type_operation"
        MovementsDataGridView.Columns(1).ReadOnly = True
        MovementsDataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        MovementsDataGridView.Columns(1).Resizable = DataGridViewTriState.[True]

        MovementsDataGridView.Columns(2).Name = "amount"
        MovementsDataGridView.Columns(2).HeaderText = "Monto"
        MovementsDataGridView.Columns(2).DataPropertyName = "amount"
        MovementsDataGridView.Columns(2).ReadOnly = True
        MovementsDataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        MovementsDataGridView.Columns(2).Resizable = DataGridViewTriState.[True]

        ' Totals are computed after binding by reading the grid's cells, so they reflect the rows
        ' as the grid holds them.
        MovementsDataGridView.DataSource = ds_movements.Tables(0)
        balance = 0.00
        xcomision = 0.00
        Dim porciento As Decimal

        ' balance sums every amount, counting null amounts as zero. For customers 27 and 23, the
        ' loop also adds charge rows into xcobro and commission rows into xcomision. Rows are
        ' picked by an exact match on the type_operation text, so any difference in wording or
        ' accents leaves a row out. Other customers only add to balance.
        For row = 0 To MovementsDataGridView.Rows.Count - 1
            If IsDBNull(MovementsDataGridView.Rows(row).Cells("amount").Value) Then
                balance = balance + Decimal.Zero
            Else
                balance = balance + MovementsDataGridView.Rows(row).Cells("amount").Value
            End If

            If xCustomerId = 27 Then
                'MERCADO LIBRE
                If MovementsDataGridView.Rows(row).Cells("type_operation").Value = "Cobro" Then
                    xcobro = xcobro + MovementsDataGridView.Rows(row).Cells("amount").Value
                End If
                If MovementsDataGridView.Rows(row).Cells("type_operation").Value = "Comisión por venta de Mercado Libre" Then
                    xcomision = xcomision + MovementsDataGridView.Rows(row).Cells("amount").Value
                End If
            ElseIf xCustomerId = 23 Then
                If MovementsDataGridView.Rows(row).Cells("type_operation").Value = "Ingreso del Producto" Then
                    xcobro = xcobro + MovementsDataGridView.Rows(row).Cells("amount").Value
                End If
                If MovementsDataGridView.Rows(row).Cells("type_operation").Value = "Comisión" Then
                    xcomision = xcomision + MovementsDataGridView.Rows(row).Cells("amount").Value
                End If
            End If
        Next
        ' For customer 23, the commission total is negated before the percentage step, which
        ' itself multiplies by -100. For example, commission rows summing to 130 become -130 here.
        If xCustomerId = 23 Then
            xcomision = xcomision * -1
        End If

        ' Output happens only when some charge was found, which also keeps the division away from
        ' zero. For customer 53 or the fallback source, xcobro stays 0, so neither box changes.
        ' Example: xcobro 1000 and xcomision -130 give (-130 / 1000) * -100 = 13, shown as
        ' "13.00%". A balance of 1234.5 is shown as "1,234.50".
        If xcobro > 0 Then
            porciento = (xcomision / xcobro) * -100
            MovementsBalanceTxt.Text = balance.ToString("0,0.00")
            ComisionTxt.Text = porciento.ToString("0,0.00") & "%"
        End If

    End Sub
End Class
