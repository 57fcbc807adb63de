' Drives the return-shipment quoting form. On load it resets the quote grid and guide count,
' enables or disables label creation from the user's settings row, and fills _carrierList with
' five carrier objects. UpdateProps gives a carrier the form's _order and _sender and fixes its
' guide count, label type and zip-quoting option. _RedPack_Quote reads RedPack credentials and a
' folio from the database, builds a one-package guide from the customer to the warehouse, checks
' coverage and then requests rates, appending qualifying services as rows to DataGridViewSrEnvios.
' _getCheaper scans that grid and highlights the lowest-priced row, so it has something to compare
' only after quotes are added.
Imports MerchantBLLWPF.wsRedPack
Imports Newtonsoft.Json
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Partial Public Class ShippmentReturnList
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' _carrierList is cleared before the five carriers are added, so the list never keeps entries
    ''' from an earlier fill.
    ''' </summary>
    Private Sub ShippmentReturnList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridViewSrEnvios.Rows.Clear()
        cbototalguias.SelectedIndex = 0
        'opcion default
        _carrierList.Clear()
        ' Only the first settings row is read: a zero in api_fedex_createlabel disables label
        ' creation, and any other value enables it.
        If ds_userinfo.Tables(0).Rows(0)("api_fedex_createlabel") = 0 Then
            btnCreateLabel.Enabled = False
        Else
            btnCreateLabel.Enabled = True
        End If
        _carrierList.Add(_T1Envios)
        _carrierList.Add(_Fedex)
        _carrierList.Add(_SrEnvios)
        _carrierList.Add(_99Minutos)
        _carrierList.Add(_AMPM)
    End Sub
#Region "Items"


    ''' <summary>
    ''' Guides comes from the guide-count combo, which Load sets to its first entry. Label type 2
    ''' and QuoteByZip off are set the same way for every carrier passed in.
    ''' </summary>
    Private Sub UpdateProps(ByVal carrierEntity As IGeneralCarrier)
        carrierEntity.Order = _order
        carrierEntity.Sender = _sender
        carrierEntity.Order.Guides = cbototalguias.Text
        carrierEntity.Order.LabelType = 2
        carrierEntity.Order.QuoteByZip = False
    End Sub
#End Region

    ''' <summary>
    ''' Picks the row with the smallest total_pricing and paints it light green. The comparison is
    ''' strict, so on a tie the earlier row wins: prices 150, 120, 120 highlight row 1. With fewer
    ''' than two rows nothing is scanned or highlighted.
    ''' </summary>
    Sub _getCheaper()
        Dim numFila As Integer = 0
        Dim CMinCost As Decimal = 0
        Dim CNewCost As Decimal = 0
        If DataGridViewSrEnvios.Rows.Count > 1 Then
            For count As Integer = 0 To DataGridViewSrEnvios.Rows.Count - 1
                ' Spaces are stripped before the implicit Decimal conversion. Text that is still
                ' not numeric makes the conversion throw out of this method.
                CNewCost = DataGridViewSrEnvios.Rows(count).Cells("total_pricing").Value.ToString().Replace(" ", String.Empty)
                ' On the first row no cost is held yet, so that row becomes the minimum.
                If count <> 0 Then
                    If CNewCost < CMinCost Then
                        CMinCost = CNewCost
                        numFila = count
                    End If
                Else
                    CMinCost = CNewCost
                    numFila = count
                End If
            Next
            DataGridViewSrEnvios.Rows(numFila).DefaultCellStyle.BackColor = Color.LightGreen
        End If
    End Sub
    ''' <summary>
    ''' Quotes a RedPack return for one sale order. info_to supplies the warehouse_id, info_from the
    ''' customer shipping address and info_product the SKU; only the first row of each table is
    ''' read. The configuration, warehouse and folio lookups run before the Try, so their errors
    ''' reach the caller. Errors inside the Try are only logged.
    ''' </summary>
    Sub _RedPack_Quote(sale_order_id As String, info_to As DataTable, info_from As DataTable, info_product As DataTable, ByVal user_id_assigned As String)
        Dim mensajeerror As String
        Dim jsonSend As String
        Dim myCmd As New MySqlConnector.MySqlCommand
        myCmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_ID'"
        ' RedPack_ID is converted to Integer here, so a non-numeric configured value throws before
        ' any request is built.
        Dim s_red_id As Integer = _execScalar(myCmd)
        myCmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_PIN'"
        Dim s_red_pin As String = _execScalar(myCmd)
        myCmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_Cliente'"
        Dim s_red_cliente As String = _execScalar(myCmd)

        myCmd.CommandText = "select * from warehouse where warehouse_id = @warehouse_id"
        myCmd.Parameters.AddWithValue("@warehouse_id", info_to.Rows(0)("warehouse_id"))
        Dim sender_info As DataTable = _GetDataTable(myCmd)
        Dim row_sent_info As DataRow = sender_info.Rows(0)


        ' Folios with estatus 1 for carrier 6 are either assigned to this user or shared with
        ' user_id_assigned 0. When the user's id is positive, sorting descending puts the user's
        ' own folio ahead of a shared one, and LIMIT 1 takes it.
        myCmd.CommandText = "SELECT folio FROM sale_order_folio WHERE estatus=1 AND carrier_id=6 and (user_id_assigned=@user_id_assigned or user_id_assigned=0) order by user_id_assigned desc limit 1 ;"
        myCmd.Parameters.AddWithValue("@user_id_assigned", user_id_assigned)
        ' The folio is kept in folioredpack and sent below as the guide number.
        folioredpack = _execScalar(myCmd)

        Dim jsonRequest As String
        Dim volumetricoFloat As Single
        Dim altoCm As Single
        Dim anchoCm As Single
        Dim largoCm As Single
        Dim volumetrico As Single
        Dim kilos As Single
        Dim Trynumero As Single
        jsonRequest = ""
        Try

            'Calcula Peso Volumetrico para RedPack
            altoCm = SaleOrderDetailForm.ShipperHeightTxt.Text
            ' These implicit text-to-Single conversions throw on empty or non-numeric text, which
            ' sends control straight to the Catch before any request is made.
            anchoCm = SaleOrderDetailForm.ShipperWidthTxt.Text
            largoCm = SaleOrderDetailForm.ShipperLengthTxt.Text
            ' Volumetric weight is the volume in cubic centimetres divided by 5000, rounded to two
            ' decimals through a formatted string: 30 x 20 x 10 cm gives 6000 / 5000 = 1.20.
            volumetricoFloat = (altoCm * anchoCm * largoCm) / 5000
            volumetrico = CSng(volumetricoFloat.ToString("0.00"))
            ' Peso is an Integer, so a fractional weight is rounded up to whole kilos here, before
            ' the comparison with the volumetric weight.
            Me.Peso = Math.Ceiling(CSng(SaleOrderDetailForm.ShipperWeightTxt.Text))

            ' Each dimension is parsed again for the package itself. A value above 120 and up to
            ' 200 is sent as 119, and values up to 120 or above 200 pass unchanged. Text that does
            ' not parse becomes 0. A height of 150 therefore goes out as 119, while the volumetric
            ' weight above still used 150.
            If Single.TryParse(SaleOrderDetailForm.ShipperHeightTxt.Text, Trynumero) Then
                If Trynumero <= 200 Then
                    If Trynumero > 120 Then
                        Trynumero = 119
                    End If
                    Me.Alto = Trynumero.ToString
                Else
                    Me.Alto = Trynumero
                End If
            Else
                Me.Alto = "0"
            End If

            If Single.TryParse(SaleOrderDetailForm.ShipperWidthTxt.Text, Trynumero) Then
                If Trynumero <= 200 Then
                    If Trynumero > 120 Then
                        Trynumero = 119
                    End If
                    Me.Ancho = Trynumero.ToString
                Else
                    Me.Ancho = Trynumero
                End If
            Else
                Me.Ancho = "0"
            End If

            If Single.TryParse(SaleOrderDetailForm.ShipperLengthTxt.Text, Trynumero) Then
                If Trynumero <= 200 Then
                    If Trynumero > 120 Then
                        Trynumero = 119
                    End If
                    Me.Largo = Trynumero.ToString
                Else
                    Me.Largo = Trynumero
                End If
            Else
                Me.Largo = "0"
            End If


            ' The billable weight is the greater of actual and volumetric weight, rounded up to
            ' whole kilos like the actual weight, so 1.43 against an actual 1 is sent as 2.
            If volumetrico > Me.Peso Then
                kilos = volumetrico
            End If
            If Me.Peso >= volumetrico Then
                kilos = Me.Peso
            End If
            Me.Peso = Math.Ceiling(kilos)
            Dim _redpack_client As New RedpackWS
            ' moneda carries the configured RedPack_Cliente value, and the sale order id is the
            ' reference. Value-type fields on these XML-serialized service classes are sent only
            ' when their matching Specified flag is True, which is why each value set here is
            ' paired with one.
            guia = New Guia() With {.moneda = s_red_cliente, .numeroDeGuia = folioredpack, .referencia = sale_order_id, .flag = 0, .flagSpecified = True}
            guia.tipoEntrega = New IdDesc() With {.id = 2, .descripcion = "", .idSpecified = True}
            guia.tipoEnvio = New IdDesc() With {.id = 1, .descripcion = "", .idSpecified = True}
            guia.tipoIdentificacion = New IdDesc() With {.id = 0, .descripcion = "", .idSpecified = True}

            Dim guiatelefonosinfo As New List(Of Telefono)
            Dim guiatelefono As New Telefono With {.telefono = row_sent_info("contact_phone"), .LADA = "NA", .extension = "NA"}
            guiatelefonosinfo.Add(guiatelefono)
            ' The warehouse is the consignee, and its address_1 fills both street and exterior
            ' number. Integer.Parse on the zipcode drops leading zeros and throws into the Catch
            ' on non-numeric text.
            guia.consignatario = New Direccion With {.nombre_Compania = row_sent_info("company"), .calle = row_sent_info("address_1"), .colonia_Asentamiento = row_sent_info("address_2"), .codigoPostal = Integer.Parse(row_sent_info("zipcode").ToString), .numeroExterior = row_sent_info("address_1"), .numeroInterior = "NA", .codigoPostalSpecified = True, .ciudad = row_sent_info("city"), .estado = row_sent_info("state"), .contacto = row_sent_info("contact_name"), .email = row_sent_info("contact_email"), .pais = "México", .referenciaUbicacion = "NA", .telefonos = guiatelefonosinfo.ToArray}

            Dim guiatelefonos As New List(Of Telefono)
            Dim guiatelefono2 As New Telefono With {.telefono = info_from.Rows(0)("shipping_phone"), .LADA = "NA", .extension = "NA"}
            guiatelefonos.Add(guiatelefono2)
            ' The customer from info_from is the sender. Its comments become the location
            ' reference, and email is fixed to NA.
            guia.remitente = New Direccion With {.nombre_Compania = info_from.Rows(0)("shipping_recipient"), .calle = info_from.Rows(0)("shipping_address1"), .colonia_Asentamiento = info_from.Rows(0)("shipping_neighborhood"), .codigoPostal = Integer.Parse(info_from.Rows(0)("shipping_zipcode").ToString), .numeroExterior = info_from.Rows(0)("shipping_address2"), .numeroInterior = "NA", .codigoPostalSpecified = True, .ciudad = info_from.Rows(0)("shipping_city"), .estado = info_from.Rows(0)("shipping_state"), .contacto = info_from.Rows(0)("shipping_recipient"), .email = "NA", .pais = "México", .referenciaUbicacion = info_from.Rows(0)("comments"), .telefonos = guiatelefonos.ToArray}


            ' The single package carries the adjusted dimensions and the billable weight from
            ' above. Its description is the seller_sku of the first product row.
            Dim paqueteEnvio As New Paquete With {.alto = Me.Alto, .ancho = Me.Ancho, .largo = Me.Largo, .peso = Me.Peso, .consecutivo = 0, .altoSpecified = True, .anchoSpecified = True, .largoSpecified = True, .pesoSpecified = True, .consecutivoSpecified = True}

            paqueteEnvio.descripcion = info_product.Rows(0)("seller_sku")

            Dim paquetes As New List(Of Paquete)
            paquetes.Add(paqueteEnvio)
            guia.paquetes = paquetes.ToArray
            Dim guias As New List(Of Guia)
            guias.Add(guia)


            ' The coverage request carries only zip codes. Here the customer zip is the origin
            ' and the warehouse zip is the destination.
            Dim guiascobertura As New Guia()
            Dim guiasremitente As New Direccion()
            guiasremitente.codigoPostal = Integer.Parse(info_from.Rows(0)("shipping_zipcode").ToString)
            guiasremitente.codigoPostalSpecified = True

            Dim guiasconsignatario As New Direccion()
            guiasconsignatario.codigoPostal = Integer.Parse(row_sent_info("zipcode").ToString)
            guiasconsignatario.codigoPostalSpecified = True

            guiascobertura.remitente = guiasremitente
            guiascobertura.consignatario = guiasconsignatario

            Dim guiasc As New List(Of Guia)
            guiasc.Add(guiascobertura)
            ' The coverage response replaces the request list. Request and response are both
            ' logged before the first returned guide is inspected.
            guiasc = _redpack_client.coberturaNacional(s_red_pin, s_red_id, True, guiasc.ToArray).ToList()
            jsonSend = JsonConvert.SerializeObject(guiascobertura)
            _addRequestTrack(jsonSend, JsonConvert.SerializeObject(guiasc), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Cobertura RedPack")
            guiascobertura = guiasc(0)

            Dim redpack_respuesta_to As Boolean = False
            ' Rates are requested only if some coverage quotation has an equivalencia of
            ' DOMICILIO, compared case-insensitively. Otherwise the method ends with no rows, no
            ' rate log and no message. A Nothing cotizaciones array makes this loop throw into the
            ' Catch.
            For Each cotizaciones As Cotizacion In guiascobertura.cotizaciones
                If [String].Compare(cotizaciones.tipoServicio.equivalencia, "DOMICILIO", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                    redpack_respuesta_to = True
                End If
            Next
            If redpack_respuesta_to = True Then
                ' The request is serialized before the call, so the request that is logged,
                ' including in the Catch, is the one sent.
                jsonRequest = JsonConvert.SerializeObject(guias)
                'envia cotización
                guias = _redpack_client.cotizacionNacional(s_red_pin, s_red_id, True, guias.ToArray).ToList()
                guia = guias(0)
                jsonSend = JsonConvert.SerializeObject(guia)
                ' Only the first result status is checked. Status 1 turns each quoted service
                ' whose tipoServicio id is 2 into a grid row with its description and tarifa;
                ' other services are skipped.
                If guia.resultadoConsumoWS(0).estatus = 1 Then
                    For Each servicio As Cotizacion In guia.cotizaciones
                        If servicio.tipoServicio.id = 2 Then
                            Dim row As String() = {False, "REDPACK FENVEVIA", servicio.tipoServicio.descripcion, "10", servicio.tarifa, "x7"}
                            ' Rows are appended, so quotes already in the grid stay alongside
                            ' these.
                            DataGridViewSrEnvios.Rows.Add(row)
                        End If
                    Next
                Else
                    RadMessageBox.Show("Error en RedPack: " & guia.resultadoConsumoWS(0).descripcion, "Error RedPack", MessageBoxButtons.OK, RadMessageIcon.Error)
                End If
                ' The rate call is logged whether or not the status was 1, with the whole returned
                ' list as the response.
                _addRequestTrack(jsonRequest, JsonConvert.SerializeObject(guias), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Cotizacion RedPack")
            End If


        Catch ex As Exception
            mensajeerror = ex.Message
            ' If the failure came before the rate request, jsonRequest is still empty, so the log
            ' entry holds only the exception message.
            _addRequestTrack(jsonRequest, mensajeerror, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Error RedPack")
        End Try
    End Sub
End Class
