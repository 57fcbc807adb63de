' Invoice actions for the ticked rows of DataGridView1, started from the Aplicar button.
' Button2_Click reads the action chosen in ActionMerchantCB and gathers input through modal
' dialogs, which answer through shared fields (alta_cliente_res, CantidadNC, FormaPago,
' TipoForma). It then calls FacCupon for one combined document, FacListoPorLinea for one invoice
' per line, or CancelaFactura. Each of these walks the rows whose chk cell is true, uses ModelMain
' for SQL and ModelListoFac for the invoicing service, and writes its results to the grid of
' WarehouseDeliveryOrderListLog. FacCupon reserves a serie and folio first, builds and certifies
' the request, and only then marks the folio used and stores one listo_request row per order.
Imports telerik.WinControls.UI
Imports telerik.WinControls
Imports telerik.WinControls.Themes

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds one invoice for all checked rows and records each order. CantFac is the gross amount
    ''' per checked row, 16% IVA included, and every row becomes an item with that same amount. The
    ''' checked rows must share one customer_id. With piezas, each row's amount is piezas times its
    ''' unit_price_tax_inc instead; with a cliente (AltaClienteListo) the document goes to that
    ''' customer instead of the general public and is mailed to it.
    ''' </summary>
    Private Sub FacCupon(CantFac As Double, Optional piezas As Double = 0, Optional cliente As MerchantBLLWPF.Modelos.clsListo.ClienteListo = Nothing)
        ' Any exception shows its message and ends the method. Database rows written before the
        ' exception stay written, because nothing here rolls them back.
        Try
            ' The first user-info row decides the path. When sales_reinvoicing is 1, the certified
            ' document is built and stored. Otherwise only the autofactura_request rows after this
            ' block are written.
            Dim row_user As DataRow = ModelUser.ds_userinfo.Tables(0).Rows(0)
            Dim orderid, reference_number As String
            'Auto activo
            If row_user("sales_reinvoicing") = 1 Then
                'Validar que sean de la misma plataforma
                Dim plat As Integer = 0
                ' comprobacion holds the first ticked row's customer_id, and every later ticked
                ' row must match it. For example, customers 5, 5, 7 stop at the third row with a
                ' warning, before any SQL runs. After the loop, plat is the shared customer used
                ' by the folio queries.
                Dim comprobacion As Integer = 0
                For Each Row As DataGridViewRow In Me.DataGridView1.Rows
                    If Row.Cells("chk").Value Then
                        If plat = 0 Then
                            comprobacion = Row.Cells("customer_id").Value
                            plat = comprobacion
                        Else
                            plat = Row.Cells("customer_id").Value
                            If plat <> comprobacion Then
                                RadMessageBox.Show("Los items selecionados no pertencen a una misma plataforma", "Pltaforma Items", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                'INICIO CICLO 

                Dim fol, folio, xml As String
                'EMPEZAMOS EL PROCESO PARA GENERAR LA AUTOFACTURA
                Dim xconsultfactlis As New MySqlConnector.MySqlCommand
                'Verificamos si cuenta con una serie y folio disponible
                xconsultfactlis.CommandText = "SELECT serie,folio FROM sale_order_folio_listo WHERE invoice_type_id=7 AND id_customer=" & plat & " and estatus=1 order by folio limit 1;"
                ' This looks for the lowest active (estatus=1) folio of invoice type 7 for this
                ' customer. If a table comes back, fol and folio are read from its first row only
                ' when it has rows.
                Dim tfactlis As DataTable = ModelMain._GetDataTable(xconsultfactlis)
                If Not IsNothing(tfactlis) Then
                    If tfactlis.Rows.Count > 0 Then
                        fol = tfactlis.Rows(0)("serie").ToString
                        folio = tfactlis.Rows(0)("folio").ToString
                    End If
                Else
                    ' This runs only when the first query returned Nothing. It fetches just the
                    ' series for this customer, with no estatus filter, so that a new folio can be
                    ' requested under that same series.
                    xconsultfactlis.CommandText = "SELECT serie FROM sale_order_folio_listo WHERE invoice_type_id=7 AND id_customer=" & plat & " order by folio limit 1;"
                    tfactlis = ModelMain._GetDataTable(xconsultfactlis)
                    If Not IsNothing(tfactlis) Then
                        fol = tfactlis.Rows(0)("serie").ToString
                    End If
                End If
                ' A missing, empty or "0" folio means none was free. The stored procedure is
                ' called with the series and the customer, and the scalar it returns becomes the
                ' folio.
                If folio = Nothing Or folio = "" Or folio = "0" Then
                    'Obtener nuevo folio y serie
                    xconsultfactlis.CommandText = "call SP_Insert_Nex_Folio(@serie, " & plat & ",7);"
                    ' fol may still be Nothing when neither query found a series, so an empty
                    ' string is passed instead.
                    xconsultfactlis.Parameters.AddWithValue("@serie", If(fol, ""))
                    folio = ModelMain._execScalar(xconsultfactlis)
                End If

                Dim RequestGenerateXml As New MerchantBLLWPF.Modelos.AtributosRequestGenerateXml
                Dim request_xml As String = ""
                Dim response_listo As String
                '1.- Generar XML
                'Datos complementarios
                Dim CurrentTimeListo As String = Now
                Dim c_code As String = "04010" 'ID Punto de Venta
                'GENERACION DE XML
                'Datos Principales de XmlLiisto
                Dim xml_paymentForm = "PUE"
                Dim xml_paymentMethod = "31"
                Dim xml_Comments = ""
                Dim xml_Currency = "MXN"
                Dim xml_ExchangeRate = "1"
                Dim xml_Version = "4.0"
                Dim xml_Reimbursement = "false"
                xconsultfactlis.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
                ' Only the issuer Id comes from m_configuration. The issuer RFC, name and tax
                ' regime below are fixed literals.
                Dim listoissuerid = ModelMain._execScalar(xconsultfactlis)
                Dim xml_Issuer_Rfc = "AAA010101AAA"
                Dim xml_Issuer_RfcName = "TIENDA EJEMPLO"
                Dim xml_Issuer_TaxRegime = "601"

                ' The receiver defaults to the general public. _setClienteFinal, called further
                ' down when a cliente is given, applies that customer to the request instead.
                Dim xml_receiver_Rfc = "XAXX010101000"
                Dim xml_receiver_RfcName = "Publico General"
                Dim xml_receiver_IntendedUse = "S01"
                Dim xml_receiver_TaxRegime = "616"
                Dim xml_receiver_PostalCode = "04010"

                Dim ListItems As New List(Of MerchantBLLWPF.Modelos.Items_1)
                For Each Row As DataGridViewRow In Me.DataGridView1.Rows
                    '******************************* Inicio Validacion tabla listo********************************
                    If Row.Cells("chk").Value Then
                        ' With piezas, CantFac is overwritten separately for each ticked row from
                        ' that row's own unit price. For example, 3 pieces at 116 give 348 for
                        ' that row. Without piezas, every row keeps the CantFac passed in.
                        If piezas > 0 Then CantFac = piezas * Row.Cells("unit_price_tax_inc").Value
                        Dim TaxesItemTbl1 As New MerchantBLLWPF.Modelos.Taxes_1
                        Dim xml_Item_Taxes_Base As String = ""
                        Dim xml_Item_Taxes_Amount As String = ""
                        Dim xml_Item_Taxes_Rate As String
                        Dim xml_Item_Taxes_IVA As String
                        ' The base is the gross amount without 16% IVA, rounded to 2 decimals. For
                        ' example, CantFac 100 gives 86.2069, stored as "86.21".
                        xml_Item_Taxes_Base = Math.Round(CantFac / 1.16, 2)
                        ' The tax is computed from the already rounded base and is not rounded
                        ' itself. For example, 86.21 × 0.16 = 13.7936 is stored as that text.
                        ' CantFac 116 gives base 100 and tax 16.
                        xml_Item_Taxes_Amount = Math.Round((CantFac / 1.16), 2) * 0.16
                        xml_Item_Taxes_Rate = "16.00000"
                        xml_Item_Taxes_IVA = "IVA"
                        Dim ListPassThroughTbl As New List(Of MerchantBLLWPF.Modelos.PassThrough)
                        Dim PassThroughTbl As New MerchantBLLWPF.Modelos.PassThrough With {
                            .Base = xml_Item_Taxes_Base, 'Total/1.16
                            .Amount = xml_Item_Taxes_Amount, '(Total/1.16)*.16
                            .Rate = xml_Item_Taxes_Rate,
                            .Tax = xml_Item_Taxes_IVA
                            }
                        ListPassThroughTbl.Add(PassThroughTbl)
                        TaxesItemTbl1.PassThrough = ListPassThroughTbl
                        Dim xml_Item_Id As String = Row.Cells("product_id").Value
                        ' The description joins sale_order_id and reference_order_number with
                        ' "_CUPON". The replacements below remove commas, slashes, apostrophes and
                        ' pipes from it.
                        Dim xml_Item_Description As String = Row.Cells("sale_order_id").Value.ToString + "_" + Row.Cells("reference_order_number").Value.ToString + "_" + "CUPON"
                        'Quitar caracteres no permitidos en la descripción
                        xml_Item_Description = xml_Item_Description.Replace(",", "")
                        xml_Item_Description = xml_Item_Description.Replace("/", "")
                        xml_Item_Description = xml_Item_Description.Replace("'", "")
                        xml_Item_Description = xml_Item_Description.Replace("|", "")
                        ' Quantity is 1 and the unit amount equals the rounded base, so each
                        ' item's net total is that row's base.
                        Dim xml_Item_Quantity As String = 1
                        Dim xml_Item_UnitaryAmount As String = Math.Round(CantFac / 1.16, 2)
                        Dim xml_Item_ProductCode As String = "01010101"
                        Dim xml_Item_UnitsCode As String = "ACT"
                        Dim xml_Item_Units As String = "ACT"
                        Dim xml_Item_taxation_type As String = "02" '02 Impuesto Objeto de Impuesto 04 No sujeto y/o cuenta de pedimento
                        Dim ItemJson As New MerchantBLLWPF.Modelos.Items_1 With {
                                .Id = xml_Item_Id,
                                .Description = xml_Item_Description,
                                .Quantity = xml_Item_Quantity,
                                .UnitaryAmount = xml_Item_UnitaryAmount,
                                .ProductCode = xml_Item_ProductCode,
                                .UnitsCode = xml_Item_UnitsCode,
                                .Units = xml_Item_Units,
                                .Taxes_1 = TaxesItemTbl1,
                                .Items_taxation_type = xml_Item_taxation_type
                            }
                        ListItems.Add(ItemJson)
                        'Finaliza tabla listo
                    End If
                Next
                ' Taxes_2 and RelatedCfdis each get exactly one entry. The related CFDI has an
                ' empty relationship type and a single empty UUID string.
                Dim ListTaxes_2 As New List(Of MerchantBLLWPF.Modelos.Taxes_2)
                Dim TaxesTable2 As New MerchantBLLWPF.Modelos.Taxes_2
                ListTaxes_2.Add(TaxesTable2)
                Dim relatedCfdisType As String = ""
                Dim ListRelatedCfdis As New List(Of MerchantBLLWPF.Modelos.RelatedCfdis)
                Dim ListUuids As New List(Of String)
                ListUuids.Add("")
                Dim relatedCfdisjson As New MerchantBLLWPF.Modelos.RelatedCfdis With {
                    .Relationship_type = relatedCfdisType,
                    .Uuids = ListUuids
                }
                'RELLENAR LISTA PARA XML
                ListRelatedCfdis.Add(relatedCfdisjson)
                Dim IssuerJson As New MerchantBLLWPF.Modelos.Issuer With {
                    .Id = listoissuerid,
                    .Rfc = xml_Issuer_Rfc,
                    .RfcName = xml_Issuer_RfcName,
                    .TaxRegime = xml_Issuer_TaxRegime
                }
                Dim ReceiverJson As New MerchantBLLWPF.Modelos.Receiver With {
                    .Rfc = xml_receiver_Rfc,
                    .RfcName = xml_receiver_RfcName,
                    .IntendedUse = xml_receiver_IntendedUse,
                    .TaxRegime = xml_receiver_TaxRegime,
                    .Address = New MerchantBLLWPF.Modelos.Address_1 With {
                        .PostalCode = xml_receiver_PostalCode
                    }
                }
                Dim AddendasJson As New MerchantBLLWPF.Modelos.Addendas 'Llena las addendas si se requieren
                Dim xml_export_type_group = "01"
                ' Series and Folio are the values reserved above, and the same pair is later
                ' marked used and written to each listo_request row.
                RequestGenerateXml.Series = fol
                RequestGenerateXml.Folio = folio
                RequestGenerateXml.IssuedOn = CDate(CurrentTimeListo)
                RequestGenerateXml.IssuedAt = c_code
                RequestGenerateXml.PaymentForm = xml_paymentForm
                RequestGenerateXml.PaymentMethod = xml_paymentMethod
                RequestGenerateXml.Comments = xml_Comments
                RequestGenerateXml.Currency = xml_Currency
                RequestGenerateXml.ExchangeRate = xml_ExchangeRate
                RequestGenerateXml.Version = xml_Version
                RequestGenerateXml.Reimbursement = xml_Reimbursement
                RequestGenerateXml.Issuer = IssuerJson
                RequestGenerateXml.Receiver = ReceiverJson
                RequestGenerateXml.Export_type = xml_export_type_group
                RequestGenerateXml.Items_1 = ListItems
                RequestGenerateXml.Taxes_2 = ListTaxes_2
                RequestGenerateXml.RelatedCfdisType = relatedCfdisType
                RequestGenerateXml.RelatedCfdis = ListRelatedCfdis
                RequestGenerateXml.Addendas = AddendasJson
                If Not IsNothing(cliente) Then ModelListoFac._setClienteFinal(RequestGenerateXml, cliente)
                ' The whole request is serialized with Newtonsoft.Json. It is then wrapped in
                ' brackets so that it is sent as a one-element JSON array.
                request_xml = Newtonsoft.Json.JsonConvert.SerializeObject(RequestGenerateXml)
                'Arreglo al XML
                request_xml = "[" & request_xml & "]"
                ' Every "[{}]" anywhere in the text, meaning a list holding one object that
                ' serialized with no members, becomes an empty array "[]".
                request_xml = request_xml.Replace("[{}]", "[]")
                ' An empty result stops the method with the "No se pudo generar el XML" message
                ' before any folio update, so the folio stays active.
                xml = GenerateXML(request_xml, orderid)
                Dim responseJo As MerchantBLLWPF.Modelos.AtributosResponseCertify
                Dim listo_id, listo_client_name, listo_currency, listo_subtotal, listo_iva, listo_total, listo_pdf_url, listo_pdf_filename, listo_xml_url, listo_xml_filename, listo_invoice_invoice_id, listo_invoice_cfdi_payment_receipt_id, listo_invoice_withholding_id As String
                '2.- Obtener la firma
                If xml <> "" Then
                    Dim sign_str = xml
                    ' A fixed run of twenty zeros in the XML text is replaced by another fixed
                    ' digit string before signing. Only sign_str changes; xml itself is not
                    ' altered.
                    sign_str = sign_str.Replace("00000000000000000000", "00001000000509454375")
                    Dim Result = Generate_sign_using_private_key(sign_str, orderid)
                    If Result.Signature <> "" Then
                        'Lo recortamos para dejar puro el base 64
                        sign_str = sign_str.Substring(9, sign_str.Length - 11)
                        Dim signarray As String() = sign_str.Split(",")
                        Dim sign_part As String = signarray(0)
                        ' This is the JSON request text, not the generated XML. The certifier
                        ' receives it together with sign_part and the signature.
                        Dim sendxml As String = request_xml
                        Dim signature As String = Result.Signature
                        'Enviamos al xml_certifier_url
                        responseJo = GenerateCertify(sign_part, sendxml, signature, orderid)
                        ' On an error status, the description is logged and the log window is
                        ' shown. The method exits before the folio update, so the folio is still
                        ' available for the next attempt.
                        If responseJo.Status = "error" Then
                            Dim rowvalue As String() = New String() {orderid, "ERROR: " + responseJo.ErrorDescription, reference_number}
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rowvalue)
                            'MUESTRA EL FORMULARIO DE ORDER LIST LOG
                            WarehouseDeliveryOrderListLog.Show()
                            Exit Sub
                        End If
                        response_listo = responseJo.Status
                        listo_id = responseJo.Invoice.Id
                        listo_client_name = responseJo.Invoice.ClientName
                        listo_currency = responseJo.Invoice.Currency
                        ' The subtotal and IVA are derived from the certified total, not from the
                        ' request. For example, total 116 gives subtotal 100 and IVA 16. Total 100
                        ' gives 86.2069 and 13.7931, each rounded to 4 decimals.
                        listo_subtotal = Math.Round(Double.Parse(responseJo.Invoice.Total / 1.16), 4)
                        Dim iva As Double = responseJo.Invoice.Total - listo_subtotal
                        listo_iva = Math.Round(Double.Parse(iva), 4)
                        listo_total = responseJo.Invoice.Total
                        listo_pdf_url = responseJo.Invoice.Pdf.Url
                        listo_pdf_filename = responseJo.Invoice.Pdf.Filename
                        listo_xml_url = responseJo.Invoice.Xml.Url
                        listo_xml_filename = responseJo.Invoice.Xml.Filename
                        listo_invoice_invoice_id = responseJo.Invoice.InvoiceId
                        listo_invoice_cfdi_payment_receipt_id = responseJo.Invoice.CfdiPaymentReceiptId
                        listo_invoice_withholding_id = responseJo.Invoice.WithholdingId

                    Else
                        RadMessageBox.Show("No se pudo obtener la Firma.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                        Exit Sub
                    End If

                Else
                    RadMessageBox.Show("No se pudo generar el XML.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                    Exit Sub
                End If
                'Actualizar estatus del folio
                Dim SaveModify As New MySqlConnector.MySqlCommand
                ' Marks the folio as used so the first query no longer picks it. Reached only after
                ' certification, since a missing XML or signature leaves the folio free as above.
                SaveModify.CommandText = "UPDATE sale_order_folio_listo SET estatus = 0 WHERE serie=@serie and folio = @folio;"
                SaveModify.Parameters.AddWithValue("@serie", If(fol, ""))
                SaveModify.Parameters.AddWithValue("@folio", If(folio, ""))
                ModelMain._InsertUpdateData(SaveModify)

                Dim command As New MySqlConnector.MySqlCommand
                ' The entire certification response is stored as JSON in every row written below.
                Dim json_resp_listo As String = Newtonsoft.Json.JsonConvert.SerializeObject(responseJo)
                ' The PDF file name without ".pdf" is stored as UUID.
                Dim serie_listo As String = listo_pdf_filename.Replace(".pdf", "")
                ' One listo_request row is written per ticked order. All rows share the same
                ' invoice, request, response, serie and folio.
                For Each Row As DataGridViewRow In Me.DataGridView1.Rows
                    'INICIO PEDIDO 
                    If Row.Cells("chk").Value Then
                        orderid = Row.Cells("sale_order_id").Value.ToString
                        reference_number = Row.Cells("reference_order_number").Value.ToString
                        ' The command object is reused for every row. Clearing its parameters
                        ' prevents a second AddWithValue of the same names from piling up on later
                        ' rows.
                        command.Parameters.Clear()
                        command.CommandText = " insert into listo_request (sale_order_id, reference_order_number, request, response, invoice_id,
                            invoice_client_name, invoice_currency, invoice_subtotal, invoice_iva, invoice_total, invoice_pdf_url, invoice_pdf_filename,
                            invoice_xml_url, invoice_xml_filename, invoice_invoice_id, invoice_cfdi_payment_receipt_id,
                            invoice_withholding_id, UUID, date_created, user_id, serie, folio)
                            values(@sale_order_id, @reference_order_number, @request, @response, @invoice_id, @invoice_client_name, @invoice_currency, @invoice_subtotal, @invoice_iva, @invoice_total, @invoice_pdf_url, @invoice_pdf_filename, @invoice_xml_url, @invoice_xml_filename, @invoice_invoice_id, @invoice_cfdi_payment_receipt_id, @invoice_withholding_id, @uuid, Now(), @user_id, @serie, @folio);"
                        command.Parameters.AddWithValue("@sale_order_id", orderid)
                        command.Parameters.AddWithValue("@reference_order_number", reference_number)
                        command.Parameters.AddWithValue("@request", request_xml)
                        command.Parameters.AddWithValue("@response", json_resp_listo)
                        command.Parameters.AddWithValue("@invoice_id", listo_id)
                        command.Parameters.AddWithValue("@invoice_client_name", If(listo_client_name, ""))
                        command.Parameters.AddWithValue("@invoice_currency", If(listo_currency, ""))
                        command.Parameters.AddWithValue("@invoice_subtotal", listo_subtotal)
                        command.Parameters.AddWithValue("@invoice_iva", listo_iva)
                        command.Parameters.AddWithValue("@invoice_total", listo_total)
                        command.Parameters.AddWithValue("@invoice_pdf_url", If(listo_pdf_url, ""))
                        command.Parameters.AddWithValue("@invoice_pdf_filename", If(listo_pdf_filename, ""))
                        command.Parameters.AddWithValue("@invoice_xml_url", If(listo_xml_url, ""))
                        command.Parameters.AddWithValue("@invoice_xml_filename", If(listo_xml_filename, ""))
                        command.Parameters.AddWithValue("@invoice_invoice_id", listo_invoice_invoice_id)
                        command.Parameters.AddWithValue("@invoice_cfdi_payment_receipt_id", If(listo_invoice_cfdi_payment_receipt_id, ""))
                        command.Parameters.AddWithValue("@invoice_withholding_id", If(listo_invoice_withholding_id, ""))
                        command.Parameters.AddWithValue("@uuid", serie_listo)
                        ' The user id is read from the main window's label text.
                        command.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                        command.Parameters.AddWithValue("@serie", If(fol, ""))
                        command.Parameters.AddWithValue("@folio", If(folio, ""))
                        ModelMain._InsertUpdateData(command)
                    End If
                    'FIN DE VALIDACION DATAGRIDVIEW LISTO
                Next
                ' The mail goes out once, after all orders are recorded, to the cliente's address
                ' with the certified invoice id.
                If Not IsNothing(cliente) Then ModelListoFac.EnviarMail(cliente.mail, listo_id)

            Else
            End If
            ' This loop runs on both paths, but it is reached on the invoicing path only when none
            ' of the early exits above fired. Each ticked order gets an autofactura_request row
            ' with source 'OT' and a fixed response text.
            Dim xconsult As New MySqlConnector.MySqlCommand
            For Each Row As DataGridViewRow In Me.DataGridView1.Rows
                'INICIO PEDIDO 
                If Row.Cells("chk").Value Then
                    orderid = Row.Cells("sale_order_id").Value
                    reference_number = Row.Cells("reference_order_number").Value
                    ' Parameters are cleared before each row because the same command is reused.
                    xconsult.Parameters.Clear()
                    xconsult.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',' ','OK: ENVIADO A LISTO', NOW())"
                    xconsult.Parameters.AddWithValue("@sale_order_id", If(orderid, ""))
                    xconsult.Parameters.AddWithValue("@reference_order_number", If(reference_number, ""))
                    ModelMain._InsertUpdateData(xconsult)
                    Dim rowvalue As String() = New String() {orderid, "OK", reference_number}
                End If
            Next
            ' A single log line is added after the loop, carrying the order and reference of the
            ' last ticked row.
            Dim rowvalue2 As String() = New String() {orderid, "OK", reference_number}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rowvalue2)
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Invoices each ticked line on its own (ModelListoFac._sendFacListo): to the general public for
    ''' the customers whose manual invoicing is on (LISTO_CUST_ID_ACTIVE_MANUAL), or to the given
    ''' cliente. An order with an invoice from before this run is skipped; each line's result goes
    ''' to the log window.
    ''' </summary>
    Private Sub FacListoPorLinea(cliente As MerchantBLLWPF.Modelos.clsListo.ClienteListo)
        ' enviados holds the orders already sent successfully in this run. A later line of the
        ' same order skips the earlier-invoice check, so several lines of one order can each be
        ' invoiced.
        Dim enviados As New List(Of String)
        For Each Row As DataGridViewRow In Me.DataGridView1.Rows
            If Row.Cells("chk").Value Then
                Dim orderid As String = Row.Cells("sale_order_id").Value.ToString
                Dim coment As String = ""
                Dim ok As Boolean = False
                ' The checks run in this order: earlier invoice, then manual invoicing for the
                ' customer (only when no cliente is given), then the send. Any line that is not
                ' sent is logged as ERROR with its reason in coment.
                If Not enviados.Contains(orderid) AndAlso ModelListoFac.Valida_Fac_Anterior(orderid) Then
                    coment = "Pedido facturado anteriormente en Listo"
                ElseIf IsNothing(cliente) AndAlso Not ModelListoFac.Valida_Cust_Id_Fac(Row.Cells("customer_id").Value.ToString) Then
                    coment = "Cliente sin facturacion manual en Listo"
                Else
                    ok = ModelListoFac._sendFacListo(orderid, Row.Cells("reference_order_number").Value.ToString, Row.Cells("customer_id").Value, Row.Cells("seller_sku").Value, Row.Cells("quantity").Value, Row.Cells("unit_price_tax_inc").Value, Row.Cells("product_id").Value, coment, cliente)
                    ' Only successful sends are remembered, so a failed line does not exempt later
                    ' lines of its order from the earlier-invoice check.
                    If ok Then enviados.Add(orderid)
                End If
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(New String() {orderid, If(ok, "OK", "ERROR"), coment})
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks Listo to cancel the invoice (its uuid column) of each ticked line with the reason code
    ''' motivo; an accepted request leaves the invoice pre-cancelled (status 2). Each result goes to
    ''' the log window.
    ''' </summary>
    Private Sub CancelaFactura(motivo As String)
        For Each Row As DataGridViewRow In Me.DataGridView1.Rows
            If Row.Cells("chk").Value Then
                Dim orderid As String = Row.Cells("sale_order_id").Value.ToString
                ' A new command is created for each row. Its @uuid parameter stays on the command,
                ' so the UPDATE below reuses it and targets the same invoice.
                Dim command As New MySqlConnector.MySqlCommand
                command.CommandText = "SELECT invoice_id FROM listo_request WHERE UUID = @uuid;"
                command.Parameters.AddWithValue("@uuid", Row.Cells("uuid").Value.ToString)
                ' The request body is JSON text built by concatenation, with motivo inserted as
                ' is. The invoice_id looked up for this UUID goes as the third argument.
                Dim respuesta As String = ModelListoFac.Cancellation(orderid, "{""motive"": """ & motivo & """}", ModelMain._execScalar(command))
                ' A Nothing response counts as a failed cancellation. In that case the status in
                ' listo_request is left unchanged.
                If IsNothing(respuesta) Then
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(New String() {orderid, "ERROR", "No se pudo cancelar la factura " & Row.Cells("uuid").Value.ToString})
                Else
                    command.CommandText = "UPDATE listo_request SET status = 2 WHERE UUID = @uuid;"
                    ModelMain._InsertUpdateData(command)
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(New String() {orderid, "OK", respuesta})
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Aplicar: runs the action chosen in ActionMerchantCB on the ticked rows through its dialogs,
    ''' which leave their answers in alta_cliente_res, CantidadNC and FormaPago (TipoForma says which
    ''' list DataInvoiceListo offers); the log window shows the result. The amount actions make one
    ''' credit note of the ticked rows (FacCupon): "Fac. Cliente Final/Descuento" and "Nota de
    ''' Credito" ask the amount, "Nota Credito/Parcialidad" the pieces, "Nota Credito/Cliente Final"
    ''' the customer and the amount. "Fac. Listo Global" and "Fac. Cliente Final" (customer and
    ''' payment form first) invoice each line; "Cancelacion Factura" asks the reason and cancels.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Only an explicit No stops here; a Yes answer continues with the chosen action.
        Dim myresult As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo)
        If myresult = DialogResult.No Then
            Exit Sub
        End If

        Dim SelectMerchantAction As String = ActionMerchantCB.SelectedItem.Text
        Dim cliente As MerchantBLLWPF.Modelos.clsListo.ClienteListo = Nothing
        Dim piezas As Double = 0
        ' The customer dialog comes first for the two customer actions. alta_cliente_res is set to
        ' False beforehand, so closing the dialog without completing it ends the click.
        If SelectMerchantAction = "Fac. Cliente Final" Or SelectMerchantAction = "Nota Credito/Cliente Final" Then
            alta_cliente_res = False
            AltaClienteListo.ShowDialog()
            If Not alta_cliente_res Then
                Exit Sub
            End If
            cliente = AltaClienteListo.cli_listo
        End If
        ' Both shared answers are reset so that values from an earlier click cannot trigger
        ' FacCupon or a cancellation.
        CantidadNC = 0
        FormaPago = ""
        ' For "Fac. Cliente Final/Descuento", cliente stays Nothing, so FacCupon issues that
        ' document to the general public.
        If SelectMerchantAction = "Fac. Cliente Final/Descuento" Then
            ListoCantidadDescuento.ShowDialog()
        ElseIf SelectMerchantAction = "Nota de Credito" Or SelectMerchantAction = "Nota Credito/Cliente Final" Then
            ListoCantidadNC.ShowDialog()
        ElseIf SelectMerchantAction = "Nota Credito/Parcialidad" Then
            ListoCantidadNCPiezas.ShowDialog()
            ' The piece count also reaches FacCupon as CantFac. Because piezas is above 0, each
            ' row's amount is recomputed as pieces times that row's unit price. For example, 2
            ' pieces at 50 give 100.
            piezas = CantidadNC
        ElseIf SelectMerchantAction = "Fac. Listo Global" Or SelectMerchantAction = "Fac. Cliente Final" Or SelectMerchantAction = "Cancelacion Factura" Then
            If SelectMerchantAction <> "Fac. Listo Global" Then
                ' TipoForma 0 lists the payment forms (Fac. Cliente Final), 1 the cancellation
                ' reasons; a new dialog each time, so that its Load fills the list TipoForma names.
                TipoForma = If(IsNothing(cliente), 1, 0)
                Using dialogo As New DataInvoiceListo
                    dialogo.ShowDialog()
                End Using
                ' An empty FormaPago means no choice was made in the dialog, and nothing is
                ' invoiced or cancelled.
                If FormaPago = "" Then
                    Exit Sub
                End If
            End If
            If SelectMerchantAction = "Cancelacion Factura" Then
                CancelaFactura(FormaPago)
            Else
                ' The chosen payment form is copied onto the customer before per-line invoicing.
                ' For "Fac. Listo Global", cliente is Nothing and each line goes to the general
                ' public.
                If Not IsNothing(cliente) Then cliente.f_forma_pago = FormaPago
                FacListoPorLinea(cliente)
            End If
            WarehouseDeliveryOrderListLog.Show()
        Else
            ' No branch above sets CantidadNC for an unknown action, so after this message nothing
            ' else runs.
            MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
        End If
        ' CantidadNC was reset to 0 above, so FacCupon runs only when a dialog in this click left
        ' a positive amount or piece count.
        If CantidadNC > 0 Then
            FacCupon(CantidadNC, piezas, cliente)
            WarehouseDeliveryOrderListLog.Show()
        End If
    End Sub


End Class
