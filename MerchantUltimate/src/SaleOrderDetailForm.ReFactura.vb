' Re-sends one sale order to the AutoFactura invoicing service from the order detail form. The
' send handler checks the user's reinvoicing right and reads the order's first qualifying detail
' row, which includes the newest logged AutoFactura response. It builds a URL-encoded form body
' with one item line and an optional shipping line, then posts it through clsAutoFactura.Enviar.
' It logs the outcome in autofactura_request and reloads the customer's invoices. Any exception in
' that handler ends in one error message box. A second handler opens the product form for the
' current product id.
Imports System.Text.RegularExpressions
Imports MySqlConnector
Imports System.Security.Cryptography
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports MerchantBLLWPF
Imports PdfPrintingNet
Imports BinaryKits.Zpl.Label
Imports System.Web
Imports System.Web.Util
Imports RestSharp
Imports Telerik.WinControls

Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub Button1_Click_3(sender As Object, e As EventArgs) Handles BtnReFactura.Click
        Try

            Dim referenceOrderNumber As String = ReferenceOrderTxt.Text

            Dim str_form_data As String
            Dim item_stock_id As String
            Dim item_description As String
            Dim item_price As String
            Dim item_discount As String
            Dim item_qty As String

            ' Shipping is included only when the user has sales_reinvoicing = 1 and answers Yes;
            ' No continues without shipping, and Cancel leaves before any query runs.
            Dim includeShippingAmount As Boolean = False
            ' The permission flag comes from the first row of the logged-in user's info and is
            ' checked against 1 or 0 at each step below.
            Dim row = ModelUser.ds_userinfo.Tables(0).Rows(0)

            If row("sales_reinvoicing") = 1 Then
                Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                    Case System.Windows.Forms.DialogResult.Yes
                        includeShippingAmount = True
                    Case System.Windows.Forms.DialogResult.Cancel
                        Return
                End Select

            End If

            Dim cmd As New MySqlCommand
            ' The subquery takes the response_str of the newest autofactura_request row by id, or
            ' an empty string when none exists; the duplicate check further down relies on it.
            cmd.CommandText = "SELECT
                	    `a`.`sale_order_id` AS `sale_order_id`,
                	    `a`.`reference_order_number` AS `reference_order_number`,
                	    `a`.`date_add` AS `date_add`,
                	    `a`.`shipping_status` AS `shipping_status`,
                	    `a`.`sale_order_detail_status_name` AS `sale_order_detail_status_name`,
                	    `a`.`product_id` AS `product_id`,
                	    `a`.`product_name` AS `description`,
                	    `a`.`category_id` AS `category_id`,
                	    `a`.`sale_order_detail_status_id` AS `sale_order_detail_status_id`,
                	    a.sale_unit_price_tax_inc,
                    a.quantity,a.customer_id,
                	    IFNULL((SELECT response_str from autofactura_request where sale_order_id=a.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str,
									    (SELECT shipping_amount FROM sale_order_detail WHERE sale_order_detail_id=a.sale_order_detail_id) AS shipping_amount
                    FROM
                			    `v_getSaleOrderDetailList2` `a`
                    WHERE
                		    a.sale_order_detail_status_id IN (2, 6, 7, 10, 11, 12,8)
                		    AND a.sale_order_id = @sale_order_id"
            cmd.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
            Dim dtOrderDetail As DataTable = ModelMain._GetDataTable(cmd)

            ' Only the first matching detail row is sent. If no row has one of the listed
            ' statuses, Rows(0) throws and the catch block shows the error.
            Dim drOrderDetail As DataRow = dtOrderDetail.Rows(0)

            ' A Printed order can be resent only by users with reinvoicing rights; for others the
            ' thrown message reaches the catch block.
            If Integer.Parse(drOrderDetail.Item("sale_order_detail_status_id").ToString) = SaleOrderDetailStatus.Printed Then 'IMPRESO
                If row("sales_reinvoicing") = 0 Then
                    Throw New Exception("El estatus de esta factura es Impresa. Usted no tiene permiso para enviarla.")
                End If
            End If

            Dim sale_order_id As String = drOrderDetail.Item("sale_order_id").ToString
            ' The reference number from the database replaces the text box value read earlier.
            referenceOrderNumber = drOrderDetail.Item("reference_order_number").ToString
            Dim customer_id As String = drOrderDetail.Item("customer_id").ToString
            ' The stored price includes 16% tax, so it is divided by 1.16 to send the pre-tax
            ' price; for example, 116 becomes 100.
            Dim sale_unit_price As Double = Single.Parse(drOrderDetail.Item("sale_unit_price_tax_inc").ToString) / 1.16
            Dim sale_qty As Integer = Integer.Parse(drOrderDetail.Item("quantity").ToString)
            Dim category_id As String = drOrderDetail.Item("category_id").ToString

            Dim _orderRefund As String = sale_order_id

            item_stock_id = "items[0][stock_id]=" & category_id
            ' With reinvoicing rights the description reads "REF_ORDERID_product", otherwise
            ' "REF_product". It is URL-encoded so spaces or an ampersand cannot split the form
            ' fields.
            If row("sales_reinvoicing") = 1 Then
                item_description = "items[0][description]=" & HttpUtility.UrlEncode(referenceOrderNumber & "_" & sale_order_id & "_" & drOrderDetail.Item("description"))
            Else
                item_description = "items[0][description]=" & HttpUtility.UrlEncode(referenceOrderNumber & "_" & drOrderDetail.Item("description"))
            End If

            item_price = "items[0][price]=" & sale_unit_price
            item_discount = "items[0][discount]=0"
            item_qty = "items[0][qty]=" & sale_qty

            Dim invoiceResponseStr As String = drOrderDetail.Item("invoice_response_str").ToString

            'Shipping Amount
            Dim shippingAmount As Single
            ' A null or blank shipping_amount becomes 0, which keeps the shipping line out below.
            If drOrderDetail.Item("shipping_amount").ToString.Trim.Length = 0 Then
                shippingAmount = 0
            Else
                shippingAmount = Single.Parse(drOrderDetail.Item("shipping_amount").ToString)
            End If


            ' Any earlier response holding the word "OK" in any case counts as sent. Failed attempts
            ' are logged as "ERROR: " plus a message without that word, so they never block a retry.
            If Regex.IsMatch(invoiceResponseStr, "\bOK\b", RegexOptions.IgnoreCase) Then
                ' Users with reinvoicing rights may send again even after a logged success.
                If row("sales_reinvoicing") = 0 Then
                    RadMessageBox.Show("Pedido enviado anteriormente a AutoFactura", "Pedido enviado anteriormente", MessageBoxButtons.OK, RadMessageIcon.Error)
                    Return
                End If
            End If

            ' The shipping line is added only for customer 27, when the user opted in and the
            ' amount is positive. Its price is also pre-tax; for example, 58 becomes 50.
            If (customer_id = 27 And includeShippingAmount And shippingAmount > 0) Then

                Dim item_stock_id_shipping As String = "items[1][stock_id]=78102205" 'Envio
                Dim item_description_shipping As String = "items[1][description]=envio"
                Dim item_price_shipping As String = "items[1][price]=" & Single.Parse(drOrderDetail.Item("shipping_amount")) / 1.16
                Dim item_discount_shipping As String = "items[1][discount]=0"
                Dim item_qty_shipping As String = "items[1][qty]=1"


                ' Every pair is followed by "&" so the Substring below only has to drop the final
                ' one.
                str_form_data = item_stock_id & "&" & item_description & "&" & item_price & "&" & item_discount & "&" & item_qty & "&" & item_stock_id_shipping & "&" & item_description_shipping & "&" & item_price_shipping & "&" & item_discount_shipping & "&" & item_qty_shipping & "&"

                ' The ref field is the reference number, the sale order id and "_R" joined by
                ' underscores, for example "ABC_123_R". It is placed before the item fields.
                Dim ref As String = "ref=" & HttpUtility.UrlEncode(referenceOrderNumber & "_" & _orderRefund & "_R")
                str_form_data = str_form_data.Substring(0, str_form_data.Length() - 1)

                str_form_data = ref & "&" & str_form_data


            Else


                ' Same body as above but with the single item line.
                str_form_data = item_stock_id & "&" & item_description & "&" & item_price & "&" & item_discount & "&" & item_qty & "&"

                Dim ref As String = "ref=" & HttpUtility.UrlEncode(referenceOrderNumber & "_" & _orderRefund & "_R")
                str_form_data = str_form_data.Substring(0, str_form_data.Length() - 1)

                str_form_data = ref & "&" & str_form_data

            End If

            ' Enviar returns a reply whose msg text alone decides success below.
            Dim autoFactura = New MerchantBLLWPF.Modelos.clsAutoFactura()

            Dim respuesta As MerchantBLLWPF.Modelos.RespuestaAutoFactura = autoFactura.Enviar(str_form_data)

            ' Success is judged only by the word "OK" in the reply (not two letters inside a word,
            ' as in "token"). Both outcomes are logged, with response_id 0 for failure and 1 for
            ' success.
            If Not Regex.IsMatch(respuesta.msg, "\bOK\b", RegexOptions.IgnoreCase) Then

                ' The command object is reused from the SELECT, so its parameters are cleared
                ' before the insert. request_str keeps the exact form body that was sent.
                cmd.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
                cmd.Parameters.AddWithValue("@reference_order_number", referenceOrderNumber)
                cmd.Parameters.AddWithValue("@request_str", str_form_data)
                cmd.Parameters.AddWithValue("@response_str", "ERROR: " & respuesta.msg)

                ModelMain._InsertUpdateData(cmd)

                RadMessageBox.Show("Ocurrio un error al enviar este pedido: " & respuesta.msg, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)

            Else

                ' Success is logged with an "OK: " prefix, which makes the duplicate check above
                ' block the next send for users without reinvoicing rights.
                cmd.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
                cmd.Parameters.AddWithValue("@reference_order_number", referenceOrderNumber)
                cmd.Parameters.AddWithValue("@request_str", str_form_data)
                cmd.Parameters.AddWithValue("@response_str", "OK: " & respuesta.msg)
                ModelMain._InsertUpdateData(cmd)

                RadMessageBox.Show("El pedido esta listo para ser facturado.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)

            End If

            ' The invoice view is refreshed after both outcomes, but not after the earlier Cancel
            ' or duplicate returns.
            _loadInvoice(customer_id)

        Catch ex As Exception
            ' Query, parse and send failures all end here with the exception message appended.
            RadMessageBox.Show("Ocurrio un error con el servidor:" & ex.Message, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the product id from this form into ProductFormfrm and shows it modally, so this
    ''' handler waits until that form closes.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim _productID As String = ProductIdTXT.Text
        ProductFormfrm.TXTProductID.Text = _productID
        ProductFormfrm.ShowDialog()
    End Sub

End Class
