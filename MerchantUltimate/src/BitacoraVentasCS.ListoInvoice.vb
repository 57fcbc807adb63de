' Collects the checked lines of the sales grid, optionally turns them into one consolidated
' electronic invoice through a remote invoicing API, and then logs each line. The click handler
' builds a request object from fixed issuer and receiver values, per-line amounts and the next
' open folio, serializes it to JSON, and calls three stages in order. GenerateXML posts the JSON
' and returns XML text, Generate_sign_using_private_key signs that text, and GenerateCertify
' certifies it and returns the invoice data. Each stage reads its URL and token from
' m_configuration, records the exchange through _addRequestTrack, and returns an empty string or
' Nothing on failure, which the handler checks before continuing. Only after certification does
' the handler retire the folio and write one listo_request row per line. Every path that does not
' return early ends by writing autofactura_request rows and showing WarehouseDeliveryOrderListLog.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports MySqlConnector

Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Handles the mass invoicing button. The consolidated-invoice branch runs only for users whose
    ''' sales_reinvoicing flag is 1 and who answer Yes. Answering No, or lacking the flag, skips
    ''' straight to the per-line logging loop near the end. Cancel, or any validation or API failure
    ''' inside the branch, returns before anything is written.
    ''' </summary>
    Private Sub btnFacturaListo_Click(sender As Object, e As EventArgs) Handles btnFacturaListo.Click
        Dim sale_order_id As String
        Dim reference_order_number As String
        Dim result_dialog As Integer
        ' RadMessageBox returns a DialogResult, and comparing it with vbNo works because both No
        ' values equal 7.
        result_dialog = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If result_dialog = vbNo Then
            Exit Sub
        End If
        Try
            ' The user's permissions are read from the first row of the first table of
            ' ds_userinfo, so that dataset must already be loaded with at least one row, or the
            ' Catch below reports the error.
            Dim dataRowUser As DataRow = ds_userinfo.Tables(0).Rows(0)
            If dataRowUser("sales_reinvoicing") = 1 Then
                Dim result_can = RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Select Case result_can
                    Case DialogResult.Yes

                        Dim CustomerId As Integer = 0
                        Dim prevCustomerId As Integer = 0
                        ' Every checked row must carry the same customer_id, because one invoice
                        ' and one folio range belong to one customer. With ids 5, 5, 7 the loop
                        ' stops at the third row with a warning, and nothing is sent. A checked
                        ' row whose customer_id is 0 leaves CustomerId at 0, so the next checked
                        ' row becomes the reference instead.
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If row.Cells("chk").Value Then
                                If (CustomerId = 0) Then
                                    prevCustomerId = row.Cells("customer_id").Value
                                    CustomerId = prevCustomerId
                                Else
                                    CustomerId = row.Cells("customer_id").Value
                                    If (CustomerId <> prevCustomerId) Then
                                        RadMessageBox.Show("Los items selecionados no pertencen a una misma plataforma", "Pltaforma Items", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                                        Return
                                    End If
                                End If
                            End If
                        Next
                        Dim indice As String
                        indice = "0"
                        Dim agregarEnvio As Boolean = False
                        ' Asks for an index number and whether to include shipping. Cancel on the
                        ' shipping question aborts the whole process before any folio is reserved
                        ' or any request is sent.
                        If dataRowUser("sales_reinvoicing") = 1 Then
                            indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0", -1, -1)
                            Dim result_envio_addON = RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                            Select Case result_envio_addON
                                Case DialogResult.Yes
                                    agregarEnvio = True
                                Case DialogResult.Cancel
                                    Return
                            End Select
                        End If

                        Dim cmdfolAll As New MySqlCommand
                        ' Takes the lowest folio still marked estatus=1 for this customer with
                        ' invoice_type_id 1. The same folio is picked again on the next run until
                        ' the UPDATE after certification sets its estatus to 0.
                        cmdfolAll.CommandText = "SELECT serie,folio FROM sale_order_folio_listo WHERE invoice_type_id=1 AND id_customer=" & CustomerId & " and estatus=1 order by folio limit 1;"
                        Dim dtfolAll As DataTable = _GetDataTable(cmdfolAll)
                        Dim serieAll As String
                        Dim folioAll As String
                        If Not IsNothing(dtfolAll) Then
                            If dtfolAll.Rows.Count > 0 Then
                                serieAll = dtfolAll.Rows(0)("serie").ToString()
                                folioAll = dtfolAll.Rows(0)("folio").ToString()
                            End If
                        End If
                        ' When the query returns no row, folioAll is never assigned and stays
                        ' Nothing. VB string comparison treats Nothing as equal to vbNullString,
                        ' so an empty result, an empty folio and a folio of "0" all stop here.
                        If folioAll = vbNullString Or folioAll = "" Or folioAll = "0" Then
                            RadMessageBox.Show("No existen folios para esta serie, es necesario dar de alta folios para continuar el proceso", "Incluir envio", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                            Return
                        End If

                        '----------------------------------------------------------------------------------------------------------------------------------------------------------------'
                        Dim AtributosXML As New AtributosRequestGenerateXml

                        Dim Serie_inv As String = serieAll
                        Dim Folio_inv As String = folioAll

                        ' Now is converted to a string through the current culture's date format
                        ' when it is assigned to the String variable.
                        Dim IssuedOn_inv As String = Now
                        Dim IssuedAt_inv As String = "04010"
                        Dim PaymentForm_inv As String = "PUE"
                        Dim PaymentMethod_inv As String = "31"
                        Dim comentarios_inv As String = ""
                        Dim Currency_inv As String = "MXN"
                        Dim ExchangeRate_inv As String = "1"
                        Dim Version_inv As String = "3.3"
                        Dim ReimbursementFEE As String = "false"
                        Dim query_rfc_issuerID As String

                        cmdfolAll.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_DES';"
                        ' Reuses cmdfolAll with new text to read the issuer Id from
                        ' m_configuration. It is the only issuer field not taken from the fixed
                        ' literals below.
                        query_rfc_issuerID = _execScalar(cmdfolAll)

                        Dim Issuer_Id_inv As String = "EKU9003173C9"
                        Dim issuer_rfc_inv As String = "Escuela Kemper Urgate"
                        Dim issuer_taxRegime_inv As String = "601"

                        Dim Receiver_rfc_inv As String = "XAXX010101000"
                        Dim Receiver_rfcName_inv As String = "Publico General"
                        Dim Receiver_intended_use_inv As String = "P01"
                        '----------------------------------------------------------------------------------------------------------------------------------------------------------------'

                        '---ITEMS-------------------------------------------------------------------------------------------------------------------------------------------------------------'
                        Dim Items_list As New List(Of Items_1)

                        Dim total_price_tax_ex_item As String
                        Dim tax_value_item As String
                        Dim tax_rate_item As String
                        Dim tax_name_item As String
                        '-----------------------------------------------------------------------------------------------------------------------------------------------------------'

                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If row.Cells("chk").Value Then
                                Dim taxes_itemFirst As New Taxes_1 '---------------------------------------------------------------------------------------------------------------------------
                                total_price_tax_ex_item = ""
                                tax_value_item = ""

                                ' Amounts are backed out of the tax-inclusive total by dividing by
                                ' 1.16, and the tax is that base times 0.16, which matches the
                                ' fixed 16.00000 rate. For a line total of 116 the base is 100.00
                                ' and the tax is 16.00, each rounded to 2 decimals and stored as
                                ' text.
                                total_price_tax_ex_item = Math.Round(Double.Parse((row.Cells("total_price_tax_inc").Value / 1.16).ToString), 2)
                                tax_value_item = Math.Round(Double.Parse(((row.Cells("total_price_tax_inc").Value / 1.16) * 0.16).ToString), 2)

                                tax_rate_item = "16.00000"
                                tax_name_item = "IVA"
                                '------------------------------------------------------------------------------------------------------------------------------------------

                                Dim PassThrough As New List(Of PassThrough)
                                ' Each item carries a single-entry PassThrough tax list built from
                                ' the base, amount, rate and tax name just computed.
                                Dim PassThrought As New PassThrough With {
                                    .Base = total_price_tax_ex_item,
                                    .Amount = tax_value_item,
                                    .Rate = tax_rate_item,
                                    .Tax = tax_name_item
                                }
                                PassThrough.Add(PassThrought)
                                taxes_itemFirst.PassThrough = PassThrough

                                Dim ProductId_item As String = row.Cells("product_id").Value
                                ' Builds the item description as sale order id, reference number
                                ' and _VENTA joined by underscores, then strips commas and
                                ' slashes. For example, 123_AB/45,6_VENTA becomes 123_AB456_VENTA.
                                Dim description_item = row.Cells("sale_order_id").Value.ToString & "_" & row.Cells("reference_order_number").Value.ToString & "_VENTA"

                                description_item = description_item.Replace(",", "")
                                description_item = description_item.Replace("/", "")

                                Dim quantity_item As String = row.Cells("quantity").Value
                                ' The unit amount uses the same 1.16 divisor on
                                ' unit_price_tax_inc, so a unit price of 58 becomes 50.00.
                                Dim unitaryamount_item As String = Math.Round(Double.Parse((row.Cells("unit_price_tax_inc").Value / 1.16).ToString), 2)
                                ' The product code, unit code and units are the same fixed
                                ' literals for every item, whatever the product.
                                Dim product_code_item = "01010101"
                                Dim unit_code_item = "ACT"
                                Dim units_item = "ACT"

                                Dim item = New Items_1 With {
                                    .Id = ProductId_item,
                                    .Description = description_item,
                                    .Quantity = quantity_item,
                                    .UnitaryAmount = unitaryamount_item,
                                    .ProductCode = product_code_item,
                                    .UnitsCode = unit_code_item,
                                    .Units = units_item,
                                    .Taxes_1 = taxes_itemFirst
                                }

                                ' One item is added per checked row, in grid order. Unchecked rows
                                ' contribute nothing to the request.
                                Items_list.Add(item)
                            End If
                        Next

                        '---TAXES---------------------------------------------------------------------------------------------------------------------------------------------------------'
                        Dim taxes_list_inv = New List(Of Taxes_2)
                        ' Taxes_2 and RelatedCfdis each get one freshly constructed, unfilled
                        ' element. The bracket replacement after serialization turns such a list
                        ' into an empty array wherever its element serializes as {}.
                        Dim taxee_inv As New Taxes_2

                        taxes_list_inv.Add(taxee_inv)

                        '---RelatedCfdisType---------------------------------------------------------------------------------------------------------------------------------------------------------'
                        Dim RelatedCfdisType_inv As String
                        RelatedCfdisType_inv = ""
                        Dim relate_inv_list = New List(Of RelatedCfdis)
                        Dim relate_inv As New RelatedCfdis

                        relate_inv_list.Add(relate_inv)
                        '---ISSUER--------------------------------------------------------------------------------------------------------------------------------------------------------'
                        Dim issuer_inv As New Issuer With {
                                .Id = query_rfc_issuerID,
                                .Rfc = Issuer_Id_inv,
                                .RfcName = issuer_rfc_inv,
                                .TaxRegime = issuer_taxRegime_inv
                            }

                        '---RECEIVER------------------------------------------------------------------------------------------------------------------------------------------------------'
                        Dim receiver_inv As New Receiver With {
                                .Rfc = Receiver_rfc_inv,
                                .RfcName = Receiver_rfcName_inv,
                                .IntendedUse = Receiver_intended_use_inv
                            }

                        Dim addenda_list As New Addendas

                        ' Copies every header value, party and list into the request object, which
                        ' is serialized as a whole just below.
                        AtributosXML.Series = Serie_inv
                        AtributosXML.Folio = Folio_inv
                        AtributosXML.IssuedOn = IssuedOn_inv
                        AtributosXML.IssuedAt = IssuedAt_inv
                        AtributosXML.PaymentForm = PaymentForm_inv
                        AtributosXML.PaymentMethod = PaymentMethod_inv
                        AtributosXML.Comments = comentarios_inv
                        AtributosXML.Currency = Currency_inv
                        AtributosXML.ExchangeRate = ExchangeRate_inv
                        AtributosXML.Version = Version_inv
                        AtributosXML.Reimbursement = ReimbursementFEE
                        AtributosXML.Issuer = issuer_inv
                        AtributosXML.Receiver = receiver_inv
                        AtributosXML.Items_1 = Items_list
                        AtributosXML.Taxes_2 = taxes_list_inv
                        AtributosXML.RelatedCfdisType = RelatedCfdisType_inv
                        AtributosXML.RelatedCfdis = relate_inv_list
                        AtributosXML.Addendas = addenda_list

                        ' The serialized object is wrapped in brackets so that the request body is
                        ' a one-element JSON array. The later Replace turns every [{}] in the text
                        ' into [], including the placeholder lists above when they serialize as
                        ' empty objects.
                        Dim json = JsonConvert.SerializeObject(AtributosXML)
                        json = "[" + json + "]"
                        json = json.Replace("[{}]", "[]")
                        Dim str As String
                        ' str keeps this JSON unchanged. It is sent to GenerateXML, passed again
                        ' as the data argument of GenerateCertify, and stored as the request
                        ' column of each listo_request row.
                        str = json

                        Dim AtributosRftcCertify As AtributosResponseCertify
                        Dim id_invUlt As String
                        Dim client_nameUlt As String
                        Dim currencyUlt As String
                        Dim subtotalUlt As String
                        Dim ivaUlt As String
                        Dim totalUlt As String
                        Dim pdf_urlUlt As String
                        Dim pdf_filenameUlt As String
                        Dim xml_urlUlt As String
                        Dim xml_filenameUlt As String
                        Dim invoice_id_invUlt As String
                        Dim cfdi_payment_receipt_id_invUlt As String
                        Dim withholding_id_invUlt As String

                        '---GENERACION XML---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------'

                        Dim xml As String = GenerateXML(str)
                        ' GenerateXML returns an empty string on any failure, so this check is the
                        ' only signal that the first stage worked.
                        If Not xml = "" Then
                            '---FIRMA-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------'

                            Dim xmlFirma As String
                            xmlFirma = xml
                            ' Before signing, the returned text has the literal run of zeros
                            ' replaced with the fixed twenty-digit value. The signature is
                            ' computed over this modified text.
                            xmlFirma = xmlFirma.Replace("00000000000000000000", "30001000000400002434")
                            Dim SignLibrerias As AtributosResponseGenerateSignUsingPrivateKey = Generate_sign_using_private_key(xmlFirma)
                            ' Generate_sign_using_private_key returns Nothing on an exception, and
                            ' an empty Signature is also treated as failure.
                            If SignLibrerias IsNot Nothing AndAlso Not SignLibrerias.Signature = "" Then

                                '---CertificarFirma-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------'

                                xmlFirma = xmlFirma.Substring(9, xmlFirma.Length - 11)
                                Dim separdor As String() = xmlFirma.Split(New Char() {","c})
                                Dim dataencode As String = separdor(0)
                                Dim xmllocal As String = str
                                Dim stringToHash As String = SignLibrerias.Signature
                                ' The argument order matters: the trimmed text goes in as the xml
                                ' parameter, the original request JSON as data, and the signature
                                ' as the third argument.
                                AtributosRftcCertify = GenerateCertify(dataencode, xmllocal, stringToHash)
                                If AtributosRftcCertify Is Nothing OrElse AtributosRftcCertify.Invoice Is Nothing Then
                                    RadMessageBox.Show("No se pudo certificar la factura.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                                    Return
                                End If
                                id_invUlt = AtributosRftcCertify.Invoice.Id
                                client_nameUlt = AtributosRftcCertify.Invoice.ClientName
                                currencyUlt = AtributosRftcCertify.Invoice.Currency
                                ' Subtotal and IVA are recomputed locally from the certified total
                                ' rather than read from the response. For a total of 100, subtotal
                                ' is 86.2069 and IVA is 13.7931, each rounded to 4 decimals.
                                subtotalUlt = Math.Round(Double.Parse((AtributosRftcCertify.Invoice.Total / 1.16).ToString), 4)
                                Dim imp_invUlt As Double = AtributosRftcCertify.Invoice.Total - subtotalUlt
                                ivaUlt = Math.Round(Double.Parse(imp_invUlt.ToString), 4)
                                totalUlt = AtributosRftcCertify.Invoice.Total
                                ' Pdf and Xml are dereferenced without a check, so a certified
                                ' response lacking either one raises an exception that the outer
                                ' Catch reports.
                                pdf_urlUlt = AtributosRftcCertify.Invoice.Pdf.Url
                                pdf_filenameUlt = AtributosRftcCertify.Invoice.Pdf.Filename
                                xml_urlUlt = AtributosRftcCertify.Invoice.Xml.Url
                                xml_filenameUlt = AtributosRftcCertify.Invoice.Xml.Filename
                                invoice_id_invUlt = AtributosRftcCertify.Invoice.InvoiceId
                                cfdi_payment_receipt_id_invUlt = AtributosRftcCertify.Invoice.CfdiPaymentReceiptId
                                withholding_id_invUlt = AtributosRftcCertify.Invoice.WithholdingId
                                '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------'

                            Else
                                RadMessageBox.Show("No se pudo obtener la Firma.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                                Return
                            End If
                        Else
                            RadMessageBox.Show("No se pudo generar el XML.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                            Return
                        End If

                        'UPDATE FOLIO
                        Dim comUpdtFolio As New MySqlCommand
                        ' The folio is retired only after certification succeeds. Every earlier
                        ' Return leaves it at estatus 1, so the next attempt reuses it.
                        comUpdtFolio.CommandText = "UPDATE sale_order_folio_listo SET estatus = 0 WHERE serie=@serie and folio = @folio;"
                        comUpdtFolio.Parameters.AddWithValue("@serie", Serie_inv)
                        comUpdtFolio.Parameters.AddWithValue("@folio", Folio_inv)
                        _InsertUpdateData(comUpdtFolio)

                        'AGREGAR REGISTRO DE REQUEST - RESPONSE
                        Dim comRqR As New MySqlCommand
                        Dim strResponse As String = JsonConvert.SerializeObject(AtributosRftcCertify)
                        ' The PDF file name without its .pdf extension is what gets stored in the
                        ' UUID column.
                        Dim filename As String = pdf_filenameUlt.Replace(".pdf", "")
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If row.Cells("chk").Value Then
                                sale_order_id = row.Cells("sale_order_id").Value.ToString()
                                reference_order_number = row.Cells("reference_order_number").Value.ToString()
                                ' Writes one listo_request row per checked line, each repeating
                                ' the same invoice data, serie and folio, so every line can be
                                ' traced back to the consolidated invoice. The grid is read again
                                ' here, so the check marks must not change between the loops.
                                comRqR.CommandText = " insert into listo_request (sale_order_id, reference_order_number, request, response, invoice_id,
                                        invoice_client_name, invoice_currency, invoice_subtotal, invoice_iva, invoice_total, invoice_pdf_url, invoice_pdf_filename,
                                        invoice_xml_url, invoice_xml_filename, invoice_invoice_id, invoice_cfdi_payment_receipt_id,
                                        invoice_withholding_id, UUID, date_created, user_id, serie, folio)
                                        values(@sale_order_id, @reference_order_number, @request, @response, @invoice_id, @invoice_client_name, @invoice_currency, @invoice_subtotal, @invoice_iva, @invoice_total, @invoice_pdf_url, @invoice_pdf_filename, @invoice_xml_url, @invoice_xml_filename, @invoice_invoice_id, @invoice_cfdi_payment_receipt_id, @invoice_withholding_id, @uuid, Now(), @user_id, @serie, @folio);"
                                ' The same command object is reused for every row, so the
                                ' parameters are cleared first. Without this, AddWithValue would
                                ' append duplicate parameter names on the second row.
                                comRqR.Parameters.Clear()
                                comRqR.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                comRqR.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                                comRqR.Parameters.AddWithValue("@request", str)
                                comRqR.Parameters.AddWithValue("@response", strResponse)
                                comRqR.Parameters.AddWithValue("@invoice_id", id_invUlt)
                                comRqR.Parameters.AddWithValue("@invoice_client_name", client_nameUlt)
                                comRqR.Parameters.AddWithValue("@invoice_currency", currencyUlt)
                                comRqR.Parameters.AddWithValue("@invoice_subtotal", subtotalUlt)
                                comRqR.Parameters.AddWithValue("@invoice_iva", ivaUlt)
                                comRqR.Parameters.AddWithValue("@invoice_total", totalUlt)
                                comRqR.Parameters.AddWithValue("@invoice_pdf_url", pdf_urlUlt)
                                comRqR.Parameters.AddWithValue("@invoice_pdf_filename", pdf_filenameUlt)
                                comRqR.Parameters.AddWithValue("@invoice_xml_url", xml_urlUlt)
                                comRqR.Parameters.AddWithValue("@invoice_xml_filename", xml_filenameUlt)
                                comRqR.Parameters.AddWithValue("@invoice_invoice_id", invoice_id_invUlt)
                                comRqR.Parameters.AddWithValue("@invoice_cfdi_payment_receipt_id", cfdi_payment_receipt_id_invUlt)
                                comRqR.Parameters.AddWithValue("@invoice_withholding_id", withholding_id_invUlt)
                                comRqR.Parameters.AddWithValue("@uuid", filename)
                                ' The user id is read from the label text on MDIParent1, so that
                                ' form must hold the logged-in user's id.
                                comRqR.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                                comRqR.Parameters.AddWithValue("@serie", serieAll)
                                comRqR.Parameters.AddWithValue("@folio", folioAll)
                                _InsertUpdateData(comRqR)
                            End If
                        Next

                    ' No skips invoicing entirely but still falls through to the
                    ' autofactura_request logging below.
                    Case DialogResult.No

                    Case DialogResult.Cancel
                        Return
                End Select
            Else

            End If

            ' Runs for every checked row whenever the handler gets this far, whether a
            ' consolidated invoice was created, declined, or the user lacks the reinvoicing flag.
            ' Each row gets an autofactura_request record with fixed source, response id and
            ' response text, and a matching line in WarehouseDeliveryOrderListLog's grid.
            Dim cmd As New MySqlCommand
            Dim value As String()
            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.Cells("chk").Value Then
                    sale_order_id = row.Cells("sale_order_id").Value
                    reference_order_number = row.Cells("reference_order_number").Value
                    ' Clears the parameters because the same command is reused on each iteration.
                    cmd.Parameters.Clear()
                    cmd.CommandText = "INSERT INTO autofactura_request " _
                            & "(sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " _
                            & "VALUES " _
                            & "(@sale_order_id," _
                            & "@reference_order_number,'OT','0',' ','OK: ENVIADO A LISTO', NOW())"
                    cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                    cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)

                    _InsertUpdateData(cmd)
                    value = New String() {sale_order_id, "OK", reference_order_number}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(value)

                End If
            Next

            ' The success message and log window are shown once, after all checked rows have been
            ' processed.
            RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
            WarehouseDeliveryOrderListLog.Show()

        Catch ex As Exception
            ' Any exception in the handler, including late-bound conversion errors on grid cells
            ' and missing response parts, is shown as a message box and ends the process at that
            ' point.
            RadMessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Posts the JSON request to the configured API URL with "invoicing/generate_xml" appended,
    ''' authenticating with a Token header read from m_configuration. It returns the raw response
    ''' body as the XML text, or an empty string when anything fails.
    ''' </summary>
    Public Function GenerateXML(ByVal json_request) As String
        Dim ParamsJson As String
        Dim myHttpWebRequest As HttpWebRequest
        Dim myHttpWebResponse As HttpWebResponse
        Dim Merch_Listo_Metadata As String
        Dim sqlGetListoCOnfig = New MySqlCommand
        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_API_URL_DES';"
        Dim apiUrl = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_TOKEN_DES';"
        Dim token = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_DES';"
        Dim vaultPrivateKeysId = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_DES';"
        Dim certificateNum = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_RFC_ID_DES';"
        Dim QueryrfcId = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_DES';"
        Dim certificado_b64 = _execScalar(sqlGetListoCOnfig)

        Try

            ' The configured URL is concatenated directly, so it must already end with a separator
            ' for the path to join correctly.
            apiUrl = apiUrl + "invoicing/generate_xml"
            myHttpWebRequest = DirectCast(WebRequest.Create(apiUrl), HttpWebRequest)
            myHttpWebRequest.Headers("Authorization") = "Token " + token
            myHttpWebRequest.Headers("cache-control") = "no-cache"
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.ContentType = "application/json"
            ParamsJson = json_request
            Using reqStream As Stream = myHttpWebRequest.GetRequestStream()
                ' The JSON is written as UTF-8. The byte count passed is the full length of the
                ' encoded text, so the whole body is sent.
                reqStream.Write(System.Text.Encoding.UTF8.GetBytes(ParamsJson), 0, System.Text.Encoding.UTF8.GetBytes(ParamsJson).Count())
            End Using
            myHttpWebResponse = DirectCast(myHttpWebRequest.GetResponse(), HttpWebResponse)
            Using sr As New StreamReader(myHttpWebResponse.GetResponseStream())
                Merch_Listo_Metadata = sr.ReadToEnd()
            End Using
            myHttpWebResponse.Close()

            ' A body longer than 100 characters counts as success. Anything shorter, such as a
            ' 40-character error message, is rethrown with its own text as the message, which the
            ' Catch turns into an empty return.
            Select Case Len(Merch_Listo_Metadata)
                Case > 100
                    Return Merch_Listo_Metadata
                Case Else
                    Throw New Exception(Merch_Listo_Metadata)
            End Select
        Catch ex As Exception
            Merch_Listo_Metadata = ex.Message
            MsgBox("Ocurrio generar el XML: " + Environment.NewLine + ex.Message, MsgBoxStyle.Critical, "Error")
            ' The failure is recorded with _addRequestTrack using the sale order id from
            ' SaleOrderDetailForm's text box, after the error is shown to the user.
            _addRequestTrack(ParamsJson, Merch_Listo_Metadata, 0, SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Reads the URL, token, vault key id and RFC id from m_configuration and has clsListo sign the
    ''' given message. The request and the resulting signature are logged through _addRequestTrack.
    ''' Nothing is returned on an exception, and the caller checks for that before certifying.
    ''' </summary>
    Public Function Generate_sign_using_private_key(ByVal message) As AtributosResponseGenerateSignUsingPrivateKey
        Dim listo As New clsListo
        Dim responseXml As String
        Dim RequestXml As String
        Dim sqlGetListoCOnfig = New MySqlCommand
        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_API_URL_DES';"
        Dim apiUrl = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_TOKEN_DES';"
        Dim token = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_DES';"
        Dim vaultPrivateKeysId = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_RFC_ID_DES';"
        Dim QueryrfcId = _execScalar(sqlGetListoCOnfig)

        Dim Firma As New AtributosResponseGenerateSignUsingPrivateKey
        RequestXml = message
        responseXml = ""

        Try

            ' Whatever object clsListo returns replaces the empty instance created above. An
            ' exception from the call skips the success logging and goes straight to the Catch.
            Firma = listo.Generatesignusingprivatekey(apiUrl, token, QueryrfcId, vaultPrivateKeysId, message)
            '----------------------------------------------------------------------------------------------------------------------------------------------------------'
            responseXml = Firma.Signature
            '----------------------------------------------------------------------------------------------------------------------------------------------------------'
            _addRequestTrack(RequestXml, responseXml, 0, SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            Return Firma
        Catch ex As Exception
            responseXml = ex.Message
            MsgBox("Ocurrio un error al crear guia: " + Environment.NewLine + ex.Message, MsgBoxStyle.Critical, "Error")
            _addRequestTrack(RequestXml, responseXml, 0, SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the URL, token, certificate number and base64 certificate from m_configuration and has
    ''' clsListo certify the trimmed XML, the request data and the signature. The response status
    ''' text is logged, with an empty request string. On an exception it logs the error with an
    ''' empty sale order id and returns Nothing, which the caller treats as a failed certification.
    ''' </summary>
    Public Function GenerateCertify(ByVal xml, ByVal data, ByVal signature) As AtributosResponseCertify
        Dim listo As New clsListo
        Dim responseXml As String
        Dim RequestXml As String
        Dim sqlGetListoCOnfig = New MySqlCommand
        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_API_URL_DES';"
        Dim apiUrl = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_TOKEN_DES';"
        Dim token = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
        " WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_DES';"
        Dim certificateNum = _execScalar(sqlGetListoCOnfig)

        sqlGetListoCOnfig.CommandText = "SELECT value FROM m_configuration" &
    " WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_DES';"
        Dim certificado_b64 = _execScalar(sqlGetListoCOnfig)

        Dim Certify As New AtributosResponseCertify
        RequestXml = ""
        responseXml = ""
        Try
            Certify = listo.Certify(apiUrl, token, xml, data, certificateNum, signature, certificado_b64)

            '----------------------------------------------------------------------------------------------------------------------------------------------------------'
            responseXml = Certify.Status.ToString
            '----------------------------------------------------------------------------------------------------------------------------------------------------------'

            _addRequestTrack(RequestXml, responseXml, 0, SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Listo")
            Return Certify
        Catch ex As Exception
            responseXml = ex.Message
            MsgBox("Ocurrio un error al crear la factura: " + Environment.NewLine + ex.Message, MsgBoxStyle.Critical, "Error")
            _addRequestTrack(RequestXml, responseXml, 0, "", "Merch Listo")
            Return Nothing
        End Try
    End Function
End Class
