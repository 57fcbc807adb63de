' Loads several detail tabs of the sale order form from the merchantu MySQL database: shipping
' address and package data for one product line, mediation claim data with its return-shipping
' rows and latest customer-service note, and the auto-invoice request log. Each method builds a
' parameterized MySqlCommand and runs it through ModelMain._GetDataTable or _GetDataSet. It then
' either copies the first returned row into form controls or binds the whole table to a grid whose
' columns are defined in code. TabPage6 and TabPage8 are removed from MainTab when their query
' finds nothing. _loadMediationinfo calls _loadMediationCustomerServiceInfo itself, and
' _loadInvoice_resp reads the order id from a form control instead of taking a parameter.
Imports MerchantBLLWPF
Imports PdfSharp
Imports PdfSharp.Pdf
Imports Telerik.Data
Imports IDAutomation.CSharp
Imports IDAutomation.NetAssembly
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports System.Web.UI
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports Telerik.WinControls


Partial Public Class SaleOrderDetailForm
    Inherits RadForm

    ''' <summary>
    ''' Fills the shipping tab for one order and product. Both parameters are untyped, so they
    ''' arrive as Object and AddWithValue takes the MySQL parameter type from their runtime values.
    ''' </summary>
    Public Sub _loadShippingInfo(sale_order_id, product_id)
        Dim cmd As New MySqlConnector.MySqlCommand
        ' The order and product filters sit in the ON clause of the last inner join; because it is
        ' an inner join they filter the result like a WHERE clause. A header with no matching user
        ' or sale order type returns no rows, which removes the tab. The left joins still return a
        ' detail line that has no product, supplier or status row, and in that case weight,
        ' dimensions and category come back null.
        cmd.CommandText = "SELECT a.sale_order_id,
                          e.tracking_number,
                          e.shipping_recipient,
                          e.shipping_id_number,
                          e.shipping_address1,
                          e.shipping_address2,
                          e.shipping_city,
                          e.shipping_zipcode,
                          e.shipping_phone,
                          e.shipping_state,
                          e.shippinig_statecode,
                          e.shipping_neighborhood,
                          e.shipping_municipality,
                          e.comments,
                          c.weight,
                          c.height,
                          c.width,
                          c.length,
                          e.multiguia_flag,
                          c.category_id
from `merchantu`.`sale_order_detail` `a` left join `merchantu`.`sale_order_status` `b` on `a`.`sale_order_status_id` = `b`.`sale_order_status_id` left join `merchantu`.`product` `c` on `a`.`product_id` = `c`.`product_id` left join `merchantu`.`supplier` `d` on `c`.`supplier_id` = `d`.`supplier_id` left join `merchantu`.`sale_order_header` `e` on `a`.`sale_order_id` = `e`.`sale_order_id` left join `merchantu`.`customer` `f` on `e`.`customer_id` = `f`.`customer_id` join `merchantu`.`user` `g` on `e`.`user_id` = `g`.`user_id`
        join `merchantu`.`sale_order_type` `h` on `h`.`sale_order_type_id` = `e`.`sale_order_type_id` AND e.sale_order_id=@sale_order_id AND a.product_id=@product_id"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@product_id", product_id)
        Dim dt As DataTable = ModelMain._GetDataTable(cmd)
        Dim rcount As Integer
        ' A Nothing table from _GetDataTable is treated the same as zero rows.
        rcount = If(dt Is Nothing, 0, dt.Rows.Count)
        If rcount <= 0 Then
            ' RemoveByKey takes the tab out of MainTab for the rest of the form's life. A later
            ' call that does find rows fills the controls, but it does not put the tab back.
            MainTab.TabPages.RemoveByKey("TabPage6")
        Else
            ' The query returns the detail lines of the order for the given product and has no
            ' ORDER BY. Only the first row is read, so dimensions, weight and category come from
            ' that product.
            If IsDBNull(dt.Rows(0).Item("shipping_recipient")) = True Then
                ' A null column clears its control rather than leaving older text, so reloading
                ' for another order shows no stale values. Non-null values are assigned as Object
                ' and converted to String by late binding.
                TxtShippingRecipient.Text = ""
            Else
                TxtShippingRecipient.Text = dt.Rows(0).Item("shipping_recipient")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_address1")) = True Then
                TxtShippingAddress1.Text = ""
            Else
                TxtShippingAddress1.Text = dt.Rows(0).Item("shipping_address1")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_address2")) = True Then
                TxtShippingAddress2.Text = ""
            Else
                TxtShippingAddress2.Text = dt.Rows(0).Item("shipping_address2")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_zipcode")) = True Then
                TxtShippingPostalcode.Text = ""
            Else
                TxtShippingPostalcode.Text = dt.Rows(0).Item("shipping_zipcode")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_city")) = True Then
                TxtShippingCity.Text = ""
            Else
                TxtShippingCity.Text = dt.Rows(0).Item("shipping_city")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_state")) = True Then
                TxtShippingState.Text = ""
            Else
                TxtShippingState.Text = dt.Rows(0).Item("shipping_state")
            End If

            If IsDBNull(dt.Rows(0).Item("shippinig_statecode")) = True Then
                StateCodeLBL.Text = ""
            Else
                ' The column is read by the exact alias shippinig_statecode, so the SQL and this
                ' lookup must keep the same spelling. The label receives the state code, while
                ' TxtShippingState receives the state name.
                StateCodeLBL.Text = dt.Rows(0).Item("shippinig_statecode")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_neighborhood")) = True Then
                TxtShippingNeighborhood.Text = ""
            Else
                TxtShippingNeighborhood.Text = dt.Rows(0).Item("shipping_neighborhood")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_phone")) = True Then
                TxtShippingPhone.Text = ""
            Else
                TxtShippingPhone.Text = dt.Rows(0).Item("shipping_phone")
            End If

            If IsDBNull(dt.Rows(0).Item("shipping_phone")) = True Then
                TxtShippingPhone.Text = ""
            Else
                TxtShippingPhone.Text = dt.Rows(0).Item("shipping_phone")
            End If

            If IsDBNull(dt.Rows(0).Item("comments")) = True Then
                TxtComments.Text = ""
            Else
                TxtComments.Text = dt.Rows(0).Item("comments")
            End If

            If IsDBNull(dt.Rows(0).Item("length")) = True Then
                LenghtTXT.Text = ""
            Else
                ' Numeric dimension and weight values become text through the current culture. For
                ' example, 12.5 can display as "12,5" on a machine that uses a comma for decimals.
                LenghtTXT.Text = dt.Rows(0).Item("length")
            End If

            If IsDBNull(dt.Rows(0).Item("width")) = True Then
                WidthTXT.Text = ""
            Else
                WidthTXT.Text = dt.Rows(0).Item("width")
            End If

            If IsDBNull(dt.Rows(0).Item("height")) = True Then
                HeightTXT.Text = ""
            Else
                HeightTXT.Text = dt.Rows(0).Item("height")
            End If

            If IsDBNull(dt.Rows(0).Item("weight")) = True Then
                WeightTXT.Text = ""
            Else
                WeightTXT.Text = dt.Rows(0).Item("weight")
            End If

            If IsDBNull(dt.Rows(0).Item("category_id")) = True Then
                CategoryIdTXT.Text = ""
            Else
                CategoryIdTXT.Text = dt.Rows(0).Item("category_id")
            End If

            'multiguiaFLag
            If IsDBNull(dt.Rows(0).Item("multiguia_flag")) = True Then
                MultiguiaChkBox.Checked = False
            Else
                ' Any non-null value other than "0" counts as set and is also shown in
                ' MultiGuiaTxt. For null or "0" only the checkbox is cleared, and MultiGuiaTxt
                ' keeps whatever text it already had.
                If dt.Rows(0).Item("multiguia_flag") <> "0" Then
                    MultiguiaChkBox.Checked = True
                    MultiGuiaTxt.Text = dt.Rows(0).Item("multiguia_flag")
                Else
                    MultiguiaChkBox.Checked = False
                End If
            End If

            ' The shipper fields are copied from the controls just filled, not from the row, so a
            ' null column gives them an empty string too. This is a one-time copy that does not
            ' follow later edits to the shipping fields.
            ShipperNameTxt.Text = TxtShippingRecipient.Text
            ShipperAddressLine1Txt.Text = TxtShippingAddress1.Text
            ShipperAddressLine2Txt.Text = TxtShippingAddress2.Text
            ShipperZipCodeTxt.Text = TxtShippingPostalcode.Text
            ShipperCityTxt.Text = TxtShippingCity.Text
            ShipperStateTxt.Text = TxtShippingState.Text
            ShipperNeighborhoodTxt.Text = TxtShippingNeighborhood.Text
            ShipperPhoneTxt.Text = TxtShippingPhone.Text
            ShipperAddressReferenceTxt.Text = TxtComments.Text
            ShipperStateCodeLBL.Text = StateCodeLBL.Text
            ShipperLengthTxt.Text = LenghtTXT.Text
            ShipperWidthTxt.Text = WidthTXT.Text
            ShipperHeightTxt.Text = HeightTXT.Text
            ShipperWeightTxt.Text = WeightTXT.Text
            ShipperCategoryIdTXT.Text = CategoryIdTXT.Text

            ' The warranty fields get only package size, weight and category, not the address.
            WarrantyLengthTxt.Text = LenghtTXT.Text
            WarrantyWidthTxt.Text = WidthTXT.Text
            WarrantyHeightTxt.Text = HeightTXT.Text
            WarrantyWeightTxt.Text = WeightTXT.Text
            WarrantyCategoryIdTXT.Text = CategoryIdTXT.Text

        End If

    End Sub

    ''' <summary>
    ''' Fills the mediation tab for a channel order number, which both mediation queries match
    ''' against meli_oid.
    ''' </summary>
    Public Sub _loadMediationinfo(reference_order_number)

        Dim cmd As New MySqlConnector.MySqlCommand
        Dim cmd2 As New MySqlConnector.MySqlCommand
        Dim ds_mediation_info As DataSet
        Dim ds_shipping_info As DataSet
        Dim rcount As Integer

        cmd.CommandText = "SELECT
                                a.meli_oid,
                                a.date_created,
                                a.date_claim_opened,
                                a.reason_claim_opened,
                                a.reason_id,
                                a.status_detail,
                                a.tags,
                                a.reason_detail,
                                a.`status`
                                FROM
                                m_melimediations AS a
                                WHERE
                                a.meli_oid = @reference_order_number"
        cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)

        ' The DataSet table is named "mediation_info", but the code below reads it by index 0.
        ds_mediation_info = ModelMain._GetDataSet(cmd, "mediation_info")

        rcount = ds_mediation_info.Tables(0).Rows.Count
        If rcount <= 0 Then
            ' Only the mediation summary tab is removed. The shipping grid and the
            ' customer-service fields below are still loaded whether or not a mediation row
            ' exists.
            MainTab.TabPages.RemoveByKey("TabPage8")
        Else

            'Status
            If IsDBNull(ds_mediation_info.Tables(0).Rows(0).Item("status")) = True Then
                MediationStatusTxt.Text = ""
            Else
                ' The query has no ORDER BY, so if several rows share the meli_oid, the one shown
                ' depends on the order the database returns them.
                MediationStatusTxt.Text = ds_mediation_info.Tables(0).Rows(0).Item("status").ToString
            End If

            'DateClaimOpend
            If IsDBNull(ds_mediation_info.Tables(0).Rows(0).Item("date_claim_opened")) = True Then
                DateClaimOpenTxt.Text = ""
            Else
                DateClaimOpenTxt.Text = ds_mediation_info.Tables(0).Rows(0).Item("date_claim_opened").ToString
            End If

            'ReasonDetail
            If IsDBNull(ds_mediation_info.Tables(0).Rows(0).Item("reason_detail")) = True Then
                ReasonDetailTxt.Text = ""
            Else
                ReasonDetailTxt.Text = ds_mediation_info.Tables(0).Rows(0).Item("reason_detail").ToString
            End If

            'ReasonClaimOpened
            If IsDBNull(ds_mediation_info.Tables(0).Rows(0).Item("reason_claim_opened")) = True Then
                ReasonClaimTxt.Text = ""
            Else
                ReasonClaimTxt.Text = ds_mediation_info.Tables(0).Rows(0).Item("reason_claim_opened").ToString
            End If

            'Tags
            If IsDBNull(ds_mediation_info.Tables(0).Rows(0).Item("tags")) = True Then
                MediationTagTxt.Text = ""
            Else
                MediationTagTxt.Text = ds_mediation_info.Tables(0).Rows(0).Item("tags").ToString
            End If

        End If

        ' The grid is unbound and its columns dropped before ColumnCount is set, because a
        ' WinForms DataGridView will not accept a ColumnCount change while a DataSource is bound.
        ' Clearing also makes ColumnCount create five fresh text columns instead of reusing
        ' columns from an earlier load.
        DataGridViewMediation.Columns.Clear()
        DataGridViewMediation.DataSource = Nothing

        cmd2.CommandText = "SELECT
                                b.type,
                                b.tracking_number,
                                b.tracking_method,
                                b.`status`,
                                b.sub_status
                                FROM
                                m_melimediations_shipping_details AS b
                                WHERE
                                b.meli_oid = @reference_order_number"
        cmd2.Parameters.AddWithValue("@reference_order_number", reference_order_number)


        ds_shipping_info = ModelMain._GetDataSet(cmd2, "shipping_info")
        rcount = ds_shipping_info.Tables(0).Rows.Count
        ' A row count is never negative, so the Else branch always runs. The grid is rebuilt even
        ' with zero shipping rows, showing only headers, and the customer-service lookup always
        ' follows.
        If rcount < 0 Then

        Else
            ' With AutoGenerateColumns off, only these five columns appear. Each binds by
            ' DataPropertyName to the SELECT alias of the same name, so renaming a query column
            ' requires the matching DataPropertyName to change. Columns are addressed by index, so
            ' the index order here is the display order.
            DataGridViewMediation.AutoGenerateColumns = False
            DataGridViewMediation.ColumnCount = 5

            DataGridViewMediation.Columns(0).Name = "type"
            DataGridViewMediation.Columns(0).HeaderText = "TipoEnvio"
            DataGridViewMediation.Columns(0).DataPropertyName = "type"
            DataGridViewMediation.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridViewMediation.Columns(0).ReadOnly = True

            DataGridViewMediation.Columns(1).Name = "tracking_number"
            DataGridViewMediation.Columns(1).HeaderText = "TrackingNumber"
            DataGridViewMediation.Columns(1).DataPropertyName = "tracking_number"
            DataGridViewMediation.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridViewMediation.Columns(1).ReadOnly = True

            DataGridViewMediation.Columns(2).Name = "tracking_method"
            DataGridViewMediation.Columns(2).HeaderText = "Paqueria"
            DataGridViewMediation.Columns(2).DataPropertyName = "tracking_method"
            DataGridViewMediation.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridViewMediation.Columns(2).ReadOnly = True


            DataGridViewMediation.Columns(3).Name = "status"
            DataGridViewMediation.Columns(3).HeaderText = "Estatus"
            DataGridViewMediation.Columns(3).DataPropertyName = "status"
            DataGridViewMediation.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridViewMediation.Columns(3).ReadOnly = True

            DataGridViewMediation.Columns(4).Name = "sub_status"
            DataGridViewMediation.Columns(4).HeaderText = "SubEstatus"
            DataGridViewMediation.Columns(4).DataPropertyName = "sub_status"
            DataGridViewMediation.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridViewMediation.Columns(4).ReadOnly = True

            ' Binding happens after the columns are defined, so rows fill the prepared columns
            ' instead of generating new ones.
            DataGridViewMediation.DataSource = ds_shipping_info.Tables(0)

            ' The customer-service fields are loaded only through this call, using the same
            ' reference order number.
            _loadMediationCustomerServiceInfo(reference_order_number)
        End If

    End Sub

    ''' <summary>
    ''' Shows the most recent customer-service record for the channel order. ORDER BY date_created
    ''' DESC with LIMIT 1 yields at most one row. The inner join runs before the limit, so a record
    ''' whose user_id has no user row is skipped, and the newest record that does have a user is
    ''' shown instead.
    ''' </summary>
    Public Sub _loadMediationCustomerServiceInfo(reference_order_number)

        Dim cmd As New MySqlConnector.MySqlCommand
        Dim ds As DataSet
        Dim rcount As Integer
        cmd.CommandText = "SELECT
                                a.`key`,
                                a.sale_order_id,
                                a.reference_order_number,
                                a.status_cs,
                                a.real_reason,
                                a.area_cs,
                                a.user_id,
                                a.date_created,
                                b.user_name
                                FROM
                                sale_order_mediation_customer_service AS a
                                INNER JOIN `user` AS b ON a.user_id = b.user_id 
                                WHERE reference_order_number = @reference_order_number ORDER BY date_created DESC LIMIT 1;"
        cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)
        ds = ModelMain._GetDataSet(cmd, "mediation_cs_info")
        rcount = ds.Tables(0).Rows.Count
        ' When no record exists, the five fields keep whatever text they already had; only columns
        ' that are null in a found row get cleared. No tab is removed in this case.
        If rcount <= 0 Then

        Else
            If IsDBNull(ds.Tables(0).Rows(0).Item("status_cs")) = True Then
                StatusCSTxt.Text = ""
            Else
                ' status_cs is assigned without ToString and relies on late-bound conversion,
                ' unlike the other fields in this block.
                StatusCSTxt.Text = ds.Tables(0).Rows(0).Item("status_cs")
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("real_reason")) = True Then
                RealReasonSCTxt.Text = ""
            Else
                RealReasonSCTxt.Text = ds.Tables(0).Rows(0).Item("real_reason").ToString
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("area_cs")) = True Then
                AreaSCTxt.Text = ""
            Else
                AreaSCTxt.Text = ds.Tables(0).Rows(0).Item("area_cs").ToString
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("user_name")) = True Then
                CreatedByTxt.Text = ""
            Else
                CreatedByTxt.Text = ds.Tables(0).Rows(0).Item("user_name").ToString
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("date_created")) = True Then
                DateCreatedTxt.Text = ""
            Else
                DateCreatedTxt.Text = ds.Tables(0).Rows(0).Item("date_created").ToString
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills DataGridView3 with the auto-invoice request and response log for the current order,
    ''' newest request first, joined to any stored invoice data.
    ''' </summary>
    Public Sub _loadInvoice_resp()

        DataGridView3.Columns.Clear()
        DataGridView3.DataSource = Nothing
        Dim sale_order_id As String
        ' The value comes from the form, so SaleOrderIdTxt must be filled before this is called.
        sale_order_id = SaleOrderIdTxt.Text

        Dim ds_invoice As DataTable
        Dim rcount As Integer
        Dim cmd As New MySqlConnector.MySqlCommand
        ' The left join matches on reference_order_number, so a request with no invoice_info row
        ' shows blank folio, serie, UUID and invoice date. When several invoice_info rows share
        ' one reference number, each request repeats once per invoice row; for example, 2 requests
        ' and 3 invoices give 6 grid rows.
        cmd.CommandText = "select `a`.`sale_order_id`          AS `sale_order_id`,
       `a`.`reference_order_number` AS `reference_order_number`,
       `a`.`source`                 AS `source`,
       `a`.`response_id`            AS `response_id`,
       `a`.`request_str`            AS `request_str`,
       `a`.`response_str`           AS `response_str`,
       `a`.`date_created`           AS `date_created`,
       `b`.`folio`                  AS `folio`,
       `b`.`serie`                  AS `serie`,
       `b`.`UUID`                   AS `UUID`,
       `b`.`invoice_date`           AS `invoice_date`
from `merchantu`.`autofactura_request` `a`
        left join `merchantu`.`invoice_info` `b` on `a`.`reference_order_number` = `b`.`reference_order_number`
                                WHERE
	                                a.sale_order_id = @sale_order_id
                                ORDER BY
	                                date_created DESC;"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        ' _GetDataTable may return Nothing; the check below turns that into a row count of zero.
        ds_invoice = ModelMain._GetDataTable(cmd)

        If IsNothing(ds_invoice) Then
            rcount = 0
        Else
            rcount = ds_invoice.Rows.Count
        End If

        ' The count is never below zero, so the grid is always rebuilt. If the table was Nothing,
        ' DataSource is set to Nothing, which leaves the nine columns with no rows.
        If rcount < 0 Then

        Else
            ' As in the mediation grid, the columns and DataSource were cleared first so
            ' ColumnCount can be set. Each column binds by DataPropertyName to the SELECT alias of
            ' the same name.
            DataGridView3.AutoGenerateColumns = False
            DataGridView3.ColumnCount = 9

            DataGridView3.Columns(0).Name = "reference_order_number"
            DataGridView3.Columns(0).HeaderText = "OrdenCanal"
            DataGridView3.Columns(0).DataPropertyName = "reference_order_number"
            DataGridView3.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView3.Columns(0).ReadOnly = True

            DataGridView3.Columns(1).Name = "request_str"
            DataGridView3.Columns(1).HeaderText = "Request"
            DataGridView3.Columns(1).DataPropertyName = "request_str"
            ' The request, response and UUID columns use NotSet, so they inherit the grid-wide
            ' AutoSizeColumnsMode instead of sizing to their displayed contents like the other
            ' columns.
            DataGridView3.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            DataGridView3.Columns(1).ReadOnly = True

            DataGridView3.Columns(2).Name = "response_str"
            DataGridView3.Columns(2).HeaderText = "Response"
            DataGridView3.Columns(2).DataPropertyName = "response_str"
            DataGridView3.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            DataGridView3.Columns(2).ReadOnly = True

            DataGridView3.Columns(3).Name = "date_created"
            DataGridView3.Columns(3).HeaderText = "FechaTrack"
            DataGridView3.Columns(3).DataPropertyName = "date_created"
            DataGridView3.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView3.Columns(3).ReadOnly = True


            DataGridView3.Columns(4).Name = "folio"
            DataGridView3.Columns(4).HeaderText = "Folio"
            DataGridView3.Columns(4).DataPropertyName = "folio"
            DataGridView3.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView3.Columns(4).ReadOnly = True

            DataGridView3.Columns(5).Name = "serie"
            DataGridView3.Columns(5).HeaderText = "Serie"
            DataGridView3.Columns(5).DataPropertyName = "serie"
            DataGridView3.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView3.Columns(5).ReadOnly = True

            DataGridView3.Columns(6).Name = "UUID"
            DataGridView3.Columns(6).HeaderText = "UUID"
            DataGridView3.Columns(6).DataPropertyName = "UUID"
            DataGridView3.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            DataGridView3.Columns(6).ReadOnly = True

            DataGridView3.Columns(7).Name = "invoice_date"
            DataGridView3.Columns(7).HeaderText = "FechaFactura"
            DataGridView3.Columns(7).DataPropertyName = "invoice_date"
            DataGridView3.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView3.Columns(7).ReadOnly = True

            DataGridView3.Columns(8).Name = "response_id"
            DataGridView3.Columns(8).HeaderText = "response_id"
            DataGridView3.Columns(8).DataPropertyName = "response_id"
            ' response_id is bound but hidden, so each row still carries the value, and it can be
            ' read from the cell named "response_id" without being shown.
            DataGridView3.Columns(8).Visible = False
            DataGridView3.Columns(8).ReadOnly = True

            DataGridView3.DataSource = ds_invoice
        End If

    End Sub

End Class
