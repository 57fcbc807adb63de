' Issues electronic invoices through the Listo web API, one order line at a time, and records each
' result in MySQL. _sendFacListo drives the flow: it takes a folio from sale_order_folio_listo and
' builds the request model, then calls GenerateXML, Generate_sign_using_private_key and
' GenerateCertify in that order, each step needing the previous one's output. After that it marks
' the folio used and writes listo_request and autofactura_request rows. Each API helper reads its
' endpoint URL and token from m_configuration on every call and logs through _addRequestTrack;
' GenerateXML logs only on failure. Valida_Fac_Anterior and Valida_Cust_Id_Fac are standalone
' lookups, and Cancellation and EnviarMail wrap further clsListo calls.
Imports System.IO
Imports System.Net
Imports System.Text
Imports MerchantBLLWPF.Modelos
Module ModelListoFac
    ''' <summary>
    ''' Issues one invoice for a single order line: folio, XML, signature, certification, then the
    ''' database records. coment receives "Exito" or the reason for failure. Returns True only after
    ''' every recording step has run without an exception. With a cliente (AltaClienteListo) the
    ''' invoice goes to that customer instead of the general public and is mailed to it.
    ''' </summary>
    Public Function _sendFacListo(sale_order_id, reference_order_number, cus_id, seller_sku, quantity, unit_price_tax_inc, product_id, ByRef coment, Optional cliente = Nothing) As Boolean
        ' Every step below runs inside this Try, so any exception from a query, an API call or a
        ' recording step ends in the Catch, which puts the exception message in coment and returns
        ' False. Database writes that already ran are not undone.
        Try

            Dim dr As DataRow = ModelUser.ds_userinfo.Tables(0).Rows(0)
            Dim _comm As New MySqlConnector.MySqlCommand
            Dim _dt As DataTable
            Dim _request As String = ""
            Dim _AtributosRequestGenerateXml As New MerchantBLLWPF.Modelos.AtributosRequestGenerateXml

            Dim _serie As String = ""
            Dim _folio As String
            ' Assigning Now() to a String uses the current culture's default date-time text, and
            ' that text is sent as IssuedOn.
            Dim _Now As String = Now()
            Dim _IssuedAt As String = "04010"
            Dim _PaymentForm As String = "PUE"
            Dim _PaymentMethod As String = "31"
            Dim _Comments As String = ""
            Dim _Currency As String = "MXN"
            Dim _ExchangeRate As String = "1"
            Dim _Version As String = "4.0"
            Dim _Reimbursement As String = "false"

            ' Only the issuer Id comes from configuration. The issuer RFC, name and regime and
            ' every receiver value below are fixed general-public defaults, which _setClienteFinal
            ' may overwrite.
            _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
            Dim _Id_Rep_Issuer As String = _execScalar(_comm)
            Dim _Rfc_Issuer As String = "AAA010101AAA"
            Dim _RfcName_Issuer As String = "COMERCIAL EJEMPLO"
            Dim _TaxRegime_Issuer As String = "601"
            Dim _Rfc_Receiver As String = "XAXX010101000"
            Dim _RfcName_Receiver As String = "Publico General"
            Dim _IntendedUse_Receiver As String = "S01"
            Dim _TaxRegime_Receiver As String = "616"
            Dim _PostalCode_Address_Receiver As String = "04010"


            ' The @cus_id parameter stays on _comm, so every later CommandText on this command,
            ' including the stored-procedure call, reuses it. @serie is added later, only when a
            ' new folio is requested.
            _comm.Parameters.AddWithValue("@cus_id", cus_id)
            ' Picks the lowest still-active (estatus=1) folio for this customer, so a folio left
            ' active by an earlier failed attempt is reused before a new one is created.
            _comm.CommandText = "SELECT serie,folio FROM sale_order_folio_listo WHERE invoice_type_id=1 AND id_customer=@cus_id and estatus=1 order by folio limit 1;"
            _dt = _GetDataTable(_comm)
            If Not IsNothing(_dt) Then
                If _dt.Rows.Count > 0 Then
                    _serie = _dt.Rows(0).Item("serie").ToString
                    _folio = _dt.Rows(0).Item("folio").ToString
                End If
            Else
                ' Runs only when the first query gave no table. It recovers the customer's serie
                ' without any estatus filter, so a fresh folio can still be generated in that
                ' series.
                _comm.CommandText = "SELECT serie FROM sale_order_folio_listo WHERE invoice_type_id=1 AND id_customer=@cus_id order by folio limit 1;"
                _dt = _GetDataTable(_comm)
                If Not IsNothing(_dt) Then
                    _serie = _dt.Rows(0).Item("serie").ToString
                End If
            End If

            ' True when no active row was found (_folio is still Nothing), or the stored folio is
            ' empty or "0". In those cases SP_Insert_Nex_Folio returns the next folio for the
            ' serie and customer. If(_serie, "") keeps the parameter non-null when no serie was
            ' read.
            If _folio = Nothing Or _folio = "" Or _folio = "0" Then
                _comm.Parameters.AddWithValue("@serie", If(_serie, ""))
                _comm.CommandText = "call SP_Insert_Nex_Folio(@serie, @cus_id,1);"
                _folio = _execScalar(_comm)
            End If

            Dim _Items_1 As New List(Of MerchantBLLWPF.Modelos.Items_1)
            Dim _Taxes_1 As New MerchantBLLWPF.Modelos.Taxes_1
            Dim _baseUnitItem As String = ""
            Dim _amountUnitItem As String = ""

            ' The tax-included price is reduced to its pre-tax amount and rounded to 2 decimals
            ' per unit, then multiplied by quantity. For example, 116 with quantity 2 gives 100 ×
            ' 2 = 200, and 99.99 with quantity 3 gives 86.2 × 3 = 258.6.
            _baseUnitItem = Math.Round(Double.Parse(unit_price_tax_inc / 1.16), 2) * quantity
            ' Tax is 16% of the same rounded unit base times quantity, so it stays consistent with
            ' the Base above. For example, 86.2 × 0.16 × 3 = 41.376, and 100 × 0.16 × 2 = 32.
            _amountUnitItem = (Math.Round(Double.Parse(unit_price_tax_inc / 1.16), 2) * 0.16) * quantity

            Dim _Rate As String = "16.00000"
            Dim _Tax As String = "IVA"
            Dim _PassThrough As New List(Of PassThrough)
            Dim _PassThrough_ojt As New PassThrough
            _PassThrough_ojt.Base = _baseUnitItem
            _PassThrough_ojt.Amount = _amountUnitItem
            _PassThrough_ojt.Rate = _Rate
            _PassThrough_ojt.Tax = _Tax
            _PassThrough.Add(_PassThrough_ojt)

            _Taxes_1.PassThrough = _PassThrough


            Dim _Items_1_id As String = product_id
            ' The item description ties the invoice back to the order, with commas and slashes
            ' removed. For example, 123 and "A/45,6" become "123_A456_VENTA".
            Dim _sku_item_number As String = sale_order_id.ToString + "_" + reference_order_number + "_VENTA"
            _sku_item_number = _sku_item_number.Replace(",", "")
            _sku_item_number = _sku_item_number.Replace("/", "")
            ' The whole line is billed as one unit, and its UnitaryAmount below is the full line
            ' base. So quantity × price on the invoice equals the PassThrough Base.
            Dim _Items_1_quantity As String = 1
            Dim _Items_1_unitaryAmount As String = Math.Round(Double.Parse(unit_price_tax_inc / 1.16), 2) * quantity
            Dim _Items_1_productCode As String = "01010101"
            Dim _Items_1_unitsCode As String = "ACT"
            Dim _Items_1_units As String = "ACT"

            Dim _Items_1_ojt As New MerchantBLLWPF.Modelos.Items_1
            _Items_1_ojt.Id = _Items_1_id
            _Items_1_ojt.Description = _sku_item_number
            _Items_1_ojt.Quantity = _Items_1_quantity
            _Items_1_ojt.UnitaryAmount = _Items_1_unitaryAmount
            _Items_1_ojt.ProductCode = _Items_1_productCode
            _Items_1_ojt.UnitsCode = _Items_1_unitsCode
            _Items_1_ojt.Units = _Items_1_units
            _Items_1_ojt.Taxes_1 = _Taxes_1
            _Items_1.Add(_Items_1_ojt)


            ' Taxes_2 holds one blank object. Together with the bracket replacement after
            ' serialization, any list whose only element serializes as {} is sent as an empty
            ' array.
            Dim _Taxes_2 As New List(Of MerchantBLLWPF.Modelos.Taxes_2)
            Dim _Taxes_2_ojt As New MerchantBLLWPF.Modelos.Taxes_2

            _Taxes_2.Add(_Taxes_2_ojt)
            Dim _RelatedCfdiType_ojt As String = ""


            Dim _RelatedCfdis As New List(Of MerchantBLLWPF.Modelos.RelatedCfdis)
            Dim _RelatedCfdis_uuis As New List(Of String)

            ' RelatedCfdis likewise carries one entry with an empty relationship type and a single
            ' empty UUID, because no related document is linked.
            _RelatedCfdis_uuis.Add("")

            Dim _RelatedCfdis_ojt As New MerchantBLLWPF.Modelos.RelatedCfdis
            _RelatedCfdis_ojt.Relationship_type = _RelatedCfdiType_ojt
            _RelatedCfdis_ojt.Uuids = _RelatedCfdis_uuis
            _RelatedCfdis.Add(_RelatedCfdis_ojt)

            Dim _Issuer As New MerchantBLLWPF.Modelos.Issuer
            _Issuer.Id = _Id_Rep_Issuer
            _Issuer.Rfc = _Rfc_Issuer
            _Issuer.RfcName = _RfcName_Issuer
            _Issuer.TaxRegime = _TaxRegime_Issuer

            Dim _Adress As New MerchantBLLWPF.Modelos.Address_1
            _Adress.PostalCode = _PostalCode_Address_Receiver
            Dim _Receiver As New MerchantBLLWPF.Modelos.Receiver

            _Receiver.Rfc = _Rfc_Receiver
            _Receiver.RfcName = _RfcName_Receiver
            _Receiver.IntendedUse = _IntendedUse_Receiver
            _Receiver.TaxRegime = _TaxRegime_Receiver
            _Receiver.Address = _Adress

            Dim _Addendas As New MerchantBLLWPF.Modelos.Addendas

            Dim _Export_type As String = "01"  'No aplica

            _AtributosRequestGenerateXml.Series = _serie
            _AtributosRequestGenerateXml.Folio = _folio
            _AtributosRequestGenerateXml.IssuedOn = _Now
            _AtributosRequestGenerateXml.IssuedAt = _IssuedAt
            _AtributosRequestGenerateXml.PaymentForm = _PaymentForm
            _AtributosRequestGenerateXml.PaymentMethod = _PaymentMethod
            _AtributosRequestGenerateXml.Comments = _Comments
            _AtributosRequestGenerateXml.Currency = _Currency
            _AtributosRequestGenerateXml.ExchangeRate = _ExchangeRate
            _AtributosRequestGenerateXml.Version = _Version
            _AtributosRequestGenerateXml.Reimbursement = _Reimbursement
            _AtributosRequestGenerateXml.Issuer = _Issuer
            _AtributosRequestGenerateXml.Receiver = _Receiver
            _AtributosRequestGenerateXml.Export_type = _Export_type
            _AtributosRequestGenerateXml.Items_1 = _Items_1
            _AtributosRequestGenerateXml.Taxes_2 = _Taxes_2
            _AtributosRequestGenerateXml.RelatedCfdisType = _RelatedCfdiType_ojt
            _AtributosRequestGenerateXml.RelatedCfdis = _RelatedCfdis
            _AtributosRequestGenerateXml.Addendas = _Addendas

            ' Must run before serialization so that the customer's receiver, payment fields and
            ' comment reach the JSON. Without a cliente, the general-public values built above are
            ' sent.
            If Not IsNothing(cliente) Then _setClienteFinal(_AtributosRequestGenerateXml, cliente)
            _request = Newtonsoft.Json.JsonConvert.SerializeObject(_AtributosRequestGenerateXml)
            ' The API takes an array, so the single serialized object is wrapped in brackets. Any
            ' "[{}]" that results from a blank one-element list becomes "[]".
            _request = "[" + _request + "]"
            _request = _request.Replace("[{}]", "[]")
            ' GenerateXML returns "" on any failure, including responses of 100 characters or
            ' fewer, which sends control to the "No se pudo generar el XML." branch.
            Dim _xml_result = GenerateXML(_request, sale_order_id)
            If _xml_result <> "" Then
                Dim _xml As String = _xml_result
                ' The returned text has this fixed run of digits replaced before it is signed. The
                ' same modified text is then cut below for certification.
                _xml = _xml.Replace("00000000000000000000", "00001000000000000000")
                Dim _signatureObj As AtributosResponseGenerateSignUsingPrivateKey = Generate_sign_using_private_key(_xml, sale_order_id)
                If _signatureObj.Signature <> "" Then
                    ' Drops the first 9 and last 2 characters of the response text, then keeps
                    ' what comes before the first comma as the base64 XML. For a 120-character
                    ' string, the 109 characters from index 9 through 117 remain before the split.
                    _xml = _xml.Substring(9, _xml.Length - 11)
                    Dim _Xml_Cut = _xml.Split(",")
                    Dim _xml_base64 As String = _Xml_Cut(0)
                    Dim _data_json As String = _request
                    Dim _signature_hash As String = _signatureObj.Signature

                    ' Certification receives the base64 XML, the original JSON request and the
                    ' signature. All three must come from the same request, or the signature would
                    ' not match the XML.
                    Dim _CertifyAtributos As AtributosResponseCertify = GenerateCertify(_xml_base64, _data_json, _signature_hash, sale_order_id)

                    ' An "error" status carries its ErrorDescription back to the caller. In that
                    ' case the folio is not marked used, so the next attempt picks it up again.
                    If _CertifyAtributos.Status = "error" Then
                        coment = _CertifyAtributos.ErrorDescription
                        Return False
                    Else
                        Dim invoice_id As String = _CertifyAtributos.Invoice.Id
                        Dim invoice_client_name = _CertifyAtributos.Invoice.ClientName
                        Dim invoice_currency = _CertifyAtributos.Invoice.Currency
                        ' Subtotal and IVA are recomputed from the certified Total, not from the
                        ' values sent, each rounded to 4 decimals. For example, Total 232 gives
                        ' 200 and 32, and Total 100 gives 86.2069 and 13.7931.
                        Dim invoice_subtotal As String = Math.Round(Double.Parse(_CertifyAtributos.Invoice.Total / 1.16), 4)
                        Dim _iva_calc As Double = _CertifyAtributos.Invoice.Total - CDbl(invoice_subtotal)
                        Dim invoice_iva As String = Math.Round(Double.Parse(_iva_calc), 4)
                        Dim invoice_total As String = _CertifyAtributos.Invoice.Total
                        Dim invoice_pdf_url = _CertifyAtributos.Invoice.Pdf.Url
                        Dim invoice_pdf_filename = _CertifyAtributos.Invoice.Pdf.Filename
                        Dim invoice_xml_url = _CertifyAtributos.Invoice.Xml.Url
                        Dim invoice_xml_filename = _CertifyAtributos.Invoice.Xml.Filename
                        Dim invoice_invoice_id As String = _CertifyAtributos.Invoice.InvoiceId
                        Dim invoice_cfdi_payment_receipt_id As String = _CertifyAtributos.Invoice.CfdiPaymentReceiptId
                        Dim invoice_withholding_id As String = _CertifyAtributos.Invoice.WithholdingId

                        ' Setting estatus to 0 takes this serie and folio out of the active set
                        ' that the opening query reads, so it is never offered again.
                        Dim _cFolio As New MySqlConnector.MySqlCommand
                        _cFolio.CommandText = "UPDATE sale_order_folio_listo SET estatus = 0 WHERE serie=@serie and folio = @folio;"
                        _cFolio.Parameters.AddWithValue("@serie", _serie)
                        _cFolio.Parameters.AddWithValue("@folio", _folio)
                        _InsertUpdateData(_cFolio)

                        Dim _comm_request_listo As New MySqlConnector.MySqlCommand
                        Dim _responseJsonString As String = Newtonsoft.Json.JsonConvert.SerializeObject(_CertifyAtributos)
                        ' The UUID is taken from the PDF filename with ".pdf" removed; for
                        ' example, "ABC123.pdf" becomes "ABC123".
                        Dim _uuid As String = invoice_pdf_filename.Replace(".pdf", "")
                        _comm_request_listo.CommandText = " insert into listo_request (sale_order_id, reference_order_number, request, response, invoice_id,
                                        invoice_client_name, invoice_currency, invoice_subtotal, invoice_iva, invoice_total, invoice_pdf_url, invoice_pdf_filename,
                                        invoice_xml_url, invoice_xml_filename, invoice_invoice_id, invoice_cfdi_payment_receipt_id,
                                        invoice_withholding_id, UUID, date_created, user_id, serie, folio)
                                        values(@sale_order_id, @reference_order_number, @request, @response, @invoice_id, @invoice_client_name, @invoice_currency, @invoice_subtotal, @invoice_iva, @invoice_total, @invoice_pdf_url, @invoice_pdf_filename, @invoice_xml_url, @invoice_xml_filename, @invoice_invoice_id, @invoice_cfdi_payment_receipt_id, @invoice_withholding_id, @uuid, Now(), @user_id, @serie, @folio);"
                        _comm_request_listo.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                        _comm_request_listo.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                        _comm_request_listo.Parameters.AddWithValue("@request", _request)
                        _comm_request_listo.Parameters.AddWithValue("@response", _responseJsonString)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_id", invoice_id)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_client_name", invoice_client_name)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_currency", invoice_currency)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_subtotal", invoice_subtotal)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_iva", invoice_iva)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_total", invoice_total)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_pdf_url", invoice_pdf_url)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_pdf_filename", invoice_pdf_filename)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_xml_url", invoice_xml_url)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_xml_filename", invoice_xml_filename)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_invoice_id", invoice_invoice_id)
                        _comm_request_listo.Parameters.AddWithValue("@invoice_cfdi_payment_receipt_id", If(invoice_cfdi_payment_receipt_id, ""))
                        _comm_request_listo.Parameters.AddWithValue("@invoice_withholding_id", If(invoice_withholding_id, ""))
                        _comm_request_listo.Parameters.AddWithValue("@uuid", _uuid)
                        ' The user recorded on the invoice row is the one shown on MDIParent1's
                        ' UserID_lbl at call time.
                        _comm_request_listo.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                        _comm_request_listo.Parameters.AddWithValue("@serie", _serie)
                        _comm_request_listo.Parameters.AddWithValue("@folio", _folio)
                        _InsertUpdateData(_comm_request_listo)

                        Dim _cTrans As New MySqlConnector.MySqlCommand
                        ' Adds a fixed audit row in autofactura_request marking the order as sent
                        ' to Listo by manual assignment, with source 'OT' and response_id '0'.
                        _cTrans.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',' ','OK: ENVIADO A LISTO ASIGNACION MANUAL', NOW())"
                        _cTrans.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                        _cTrans.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                        _InsertUpdateData(_cTrans)
                        ' The invoice is mailed only when a customer was given. Exceptions from
                        ' sendMail are caught inside EnviarMail, so its result does not change
                        ' what this function returns.
                        If Not IsNothing(cliente) Then EnviarMail(cliente.mail, invoice_id)
                    End If
                Else
                    coment = "No se pudo obtener la Firma."
                    Return False
                End If
            Else
                coment = "No se pudo generar el XML."
                Return False
            End If
            ' Reached only through the fully certified branch. Every failure path above has
            ' already returned False.
            coment = "Exito"
            Return True

        Catch ex As Exception
            coment = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Addresses the request to the final customer captured in AltaClienteListo instead of the
    ''' general public: its RFC, name, CFDI use, tax regime and postal code, its payment method
    ''' (PUE/PPD, sent as PaymentForm) and payment form code (sent as PaymentMethod) and comment.
    ''' </summary>
    Public Sub _setClienteFinal(request As AtributosRequestGenerateXml, cliente As clsListo.ClienteListo)
        request.PaymentForm = cliente.f_metodo_pago
        request.PaymentMethod = cliente.f_forma_pago
        request.Comments = cliente.f_comentario
        ' A new Receiver replaces the general-public one wholesale, so none of the default RFC,
        ' regime, CFDI use or postal code values remain.
        request.Receiver = New Receiver With {.Rfc = cliente.Rfc, .RfcName = cliente.NameCust, .IntendedUse = cliente.f_uso_cfdi,
            .TaxRegime = cliente.reg_fis_customer, .Address = New Address_1 With {.PostalCode = cliente.CpCustomer}}
    End Sub
    ''' <summary>
    ''' Posts the serialized invoice JSON to the API's invoicing/generate_xml route and returns the
    ''' raw response text, or "" on failure. The endpoint and token are read from m_configuration on
    ''' every call.
    ''' </summary>
    Public Function GenerateXML(json_request, sale_order_id) As String
        Dim _result As String
        Dim _data As String

        Dim _comm As New MySqlConnector.MySqlCommand
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim _EndPointURL As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim _tokenApi As String = _execScalar(_comm)

        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim _iid As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        Dim _cerNum As String = _execScalar(_comm)

        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim _rfcId As String = _execScalar(_comm)

        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Dim _certificateBase64 As String = _execScalar(_comm)

        Try
            ' The configured base URL is concatenated directly with the route, so the configured
            ' value has to end with a slash for the address to be valid.
            _EndPointURL = _EndPointURL + "invoicing/generate_xml"

            Dim request As HttpWebRequest = HttpWebRequest.Create(_EndPointURL)
            ' Authentication uses a "Token <value>" Authorization header, with caching disabled.
            request.Headers("Authorization") = "Token " + _tokenApi
            request.Headers("cache-control") = "no-cache"
            request.Method = "POST"
            request.ContentType = "application/json"

            _data = json_request

            Using reqStream As Stream = request.GetRequestStream()
                ' The body is encoded as UTF-8, and the byte count passed is the UTF-8 length, not
                ' the character count, so non-ASCII text is written in full.
                reqStream.Write(System.Text.Encoding.UTF8.GetBytes(_data), 0, System.Text.Encoding.UTF8.GetBytes(_data).Count)
            End Using
            Using response As HttpWebResponse = request.GetResponse()
                Using sr As New StreamReader(response.GetResponseStream())
                    _result = sr.ReadToEnd()
                End Using
            End Using

            ' A response of 100 characters or fewer is treated as an error and rethrown. The Catch
            ' then stores its text, so a 60-character error body ends up in the tracking log. A
            ' longer response is returned at once, without logging.
            Select Case Len(_result)
                Case Is > 100
                    Return _result
                Case Else
                    Throw New Exception(_result)
            End Select

        Catch ex As Exception
            _result = ex.Message
        End Try

        ' Reached only after an exception. It logs the sent JSON with the error text under "Merch
        ' Listo" before returning "".
        _addRequestTrack(_data, _result, "0", sale_order_id, "Merch Listo")

        Return ""

    End Function
    ''' <summary>
    ''' Asks clsListo to sign the given text with the key stored in the API vault, identified by the
    ''' configured vault and RFC ids. It returns the response model, or Nothing after logging the
    ''' exception message.
    ''' </summary>
    Public Function Generate_sign_using_private_key(message, SaleOrderId) As AtributosResponseGenerateSignUsingPrivateKey
        Dim o_signature As New MerchantBLLWPF.Modelos.clsListo
        Dim _signature As String
        Dim _request As String
        Dim _comm As New MySqlConnector.MySqlCommand
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim _EndPointURL As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim _tokenApi As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim _iid As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim _rfcId As String = _execScalar(_comm)

        Dim _AtributosResponseGenerateSignUsingPrivateKey As New MerchantBLLWPF.Modelos.AtributosResponseGenerateSignUsingPrivateKey
        _request = message
        _signature = ""
        Try
            _AtributosResponseGenerateSignUsingPrivateKey = o_signature.Generatesignusingprivatekey(_EndPointURL, _tokenApi, _rfcId, _iid, message)
            _signature = _AtributosResponseGenerateSignUsingPrivateKey.Signature
            ' The tracking log stores the signed text as the request and the signature alone as
            ' the response, not the full response model.
            _addRequestTrack(_request, _signature, "0", SaleOrderId, "Merch Listo")
            Return _AtributosResponseGenerateSignUsingPrivateKey
        Catch ex As Exception
            _signature = ex.Message
            _addRequestTrack(_request, _signature, "0", SaleOrderId, "Merch Listo")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sends the base64 XML, the original JSON, the signature and the configured certificate number
    ''' and base64 certificate to clsListo.Certify, and returns its response model, or Nothing on an
    ''' exception.
    ''' </summary>
    Public Function GenerateCertify(xml, data, signature, SaleOrderId) As AtributosResponseCertify
        Dim o_certificar As New MerchantBLLWPF.Modelos.clsListo
        Dim _request As String
        Dim _response As String

        Dim _comm As New MySqlConnector.MySqlCommand
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim _EndPointURL As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim _tokenApi As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        Dim _certificate_number As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Dim _certificate As String = _execScalar(_comm)

        Dim _AtributosCertify As New MerchantBLLWPF.Modelos.AtributosResponseCertify
        _request = ""
        _response = ""
        Try
            _AtributosCertify = o_certificar.Certify(_EndPointURL, _tokenApi, xml, data, _certificate_number, signature, _certificate)
            _response = _AtributosCertify.Status.ToString
            ' The logged request is always empty here. Only the response Status string is stored
            ' on success, and on failure the log carries the exception text with an empty sale
            ' order id.
            _addRequestTrack(_request, _response, "0", SaleOrderId, "Merch Listo")
            Return _AtributosCertify
        Catch ex As Exception
            _response = ex.Message
            _addRequestTrack(_request, _response, "0", "", "Merch Listo")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reports whether listo_request already has a row for this sale order. The result depends only
    ''' on whether _GetDataTable returns a table, the same no-result test _sendFacListo applies to
    ''' its folio query.
    ''' </summary>
    Public Function Valida_Fac_Anterior(sale_order_id) As Boolean
        Dim _cValidaFac As New MySqlConnector.MySqlCommand
        _cValidaFac.CommandText = "SELECT sale_order_id FROM listo_request WHERE sale_order_id =@sale_order_id  order by sale_order_id;"
        _cValidaFac.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Dim _dt_validaFac As DataTable = _GetDataTable(_cValidaFac)
        Dim _ok_fact_prev As Boolean = False
        If Not IsNothing(_dt_validaFac) Then
            _ok_fact_prev = True
        Else
            _ok_fact_prev = False
        End If
        Return _ok_fact_prev
    End Function
    ''' <summary>
    ''' Checks the customer against a pipe-separated configuration list. For example, "12|45|78"
    ''' matches "45" but not "4", because each entry is compared whole.
    ''' </summary>
    Public Function Valida_Cust_Id_Fac(cust_id) As Boolean
        Dim _cCustId As New MySqlConnector.MySqlCommand
        _cCustId.CommandText = "SELECT value FROM m_configuration WHERE name ='LISTO_CUST_ID_ACTIVE_MANUAL';"
        Dim _cusListo As String = _execScalar(_cCustId)
        Dim _cusList() = _cusListo.Split("|")
        For Each cust As String In _cusList
            If cust = cust_id Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Passes the cancellation JSON and invoice id to clsListo.cancelacion and returns its string
    ''' result, or Nothing on an exception. On success the tracking row holds only empty request and
    ''' error text.
    ''' </summary>
    Public Function Cancellation(sale_order_id, json_request, invoice_id) As String
        Dim _comm As New MySqlConnector.MySqlCommand
        Dim o_Cancellation As New MerchantBLLWPF.Modelos.clsListo
        Dim _Cancellation As String
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim _EndPointURL As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim _tokenApi As String = _execScalar(_comm)
        Dim _response As String = ""
        Dim _err As String = ""

        Try
            _Cancellation = o_Cancellation.cancelacion(_EndPointURL, _tokenApi, sale_order_id, json_request, invoice_id)
            _addRequestTrack(_response, _err, "0", sale_order_id, "Merch Listo")
            Return _Cancellation
        Catch ex As Exception
            _err = ex.Message
            _addRequestTrack(_response, _err, "0", "", "Merch Listo")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Asks clsListo.sendMail to email the invoice to the given address. The tracking row is keyed
    ''' by invoice_id under "Merch Listo_Mail" on success, or by an empty id carrying the exception
    ''' message on failure.
    ''' </summary>
    Public Function EnviarMail(mail_to, invoice_id) As String
        Dim _comm As New MySqlConnector.MySqlCommand
        Dim o_Cancellation As New MerchantBLLWPF.Modelos.clsListo
        Dim _Cancellation As String
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim _EndPointURL As String = _execScalar(_comm)
        _comm.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim _tokenApi As String = _execScalar(_comm)
        Dim _response As String = ""
        Dim _err As String = ""

        Try
            _Cancellation = o_Cancellation.sendMail(_EndPointURL, _tokenApi, mail_to, invoice_id)
            _addRequestTrack(_response, _err, "0", invoice_id, "Merch Listo_Mail")
            Return _Cancellation
        Catch ex As Exception
            _err = ex.Message
            _addRequestTrack(_response, _err, "0", "", "Merch Listo_Mail")
            Return Nothing
        End Try
    End Function
End Module
