Imports System.Runtime.InteropServices
Imports MerchantBLLWinForm
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Newtonsoft.Json
Imports MerchantBLLWPF
Imports MySqlConnector
Imports System.Net.Mail
Imports IDAutomation.Windows.Forms.LinearBarCode
Imports System.Drawing.Printing
Partial Public Class ShippmentReturnList

    Inherits Telerik.WinControls.UI.RadForm

    'REDPACK VARIABLES

    Public Sub _RedPack_Quote_2(sale_order_id As String, info_to As DataTable, info_from As DataTable, info_product As DataTable, user_id_assigned As String)

        ' Quotes a return shipment with the second RedPack account. It loads that account's ID,
        ' PIN and client value, the destination warehouse and a free folio. It then builds the
        ' form-level guia2 with the customer as sender and the warehouse as consignee, and asks
        ' for coverage on that zip pair. Only when coverage offers a DOMICILIO service does it ask
        ' for prices and add grid rows. RedPack_label_2 later sends the guia2 and folioredpack2
        ' fields left here, so this must run first for the same order.
        Dim cmd As New MySqlCommand
        Dim RedPack_ID As Integer
        Dim RedPack_PIN As String
        Dim RedPack_Cliente As String
        Dim text_exec As String
        Dim quoteRequestJson, requestJson As String

        ' The _2 configuration keys select the second RedPack account; RedPack_label reads the
        ' unsuffixed keys instead. The ID is converted to Integer on assignment.
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_ID_2'"
        RedPack_ID = _execScalar(cmd)
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_PIN_2'"
        RedPack_PIN = _execScalar(cmd)
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_Cliente_2'"
        RedPack_Cliente = _execScalar(cmd)

        ' From here on, each query on the shared command binds its own parameters after clearing
        ' the previous ones.
        cmd.Parameters.Clear()
        ' Only the first info_to row is read, for its warehouse_id. This runs before the Try, so
        ' an empty table or an unknown warehouse throws to the caller instead of being logged.
        cmd.Parameters.AddWithValue("@warehouse_id", info_to.Rows(0).Item("warehouse_id"))
        cmd.CommandText = "select * from warehouse where warehouse_id = @warehouse_id"
        Dim warehousedt As DataTable = _GetDataTable(cmd)
        Dim dtrw1 As DataRow = warehousedt.Rows(0)

        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@user_id_assigned", user_id_assigned)
        ' Takes one active (estatus=1) RedPack folio. Sorting user_id_assigned descending puts a
        ' folio assigned to this user ahead of unassigned ones (0). Only RedPack_label_2 sets
        ' estatus to 0, so repeated quotes see the same folio.
        cmd.CommandText = "SELECT folio FROM sale_order_folio_2 WHERE estatus=1 AND carrier_id=6 and (user_id_assigned=@user_id_assigned or user_id_assigned=0) order by user_id_assigned desc limit 1 ;"
        folioredpack2 = _execScalar(cmd)
        ' Stays empty until the price request is serialized, so a failure in the coverage stage is
        ' logged with an empty request.
        quoteRequestJson = ""

        Try
            Dim altoCaja, anchoCaja, largoCaja As Single
            Dim medida As Single
            Dim vol_peso As Single
            Dim volumetrico As Single
            Dim kilos As Single

            ' These conversions throw on non-numeric text, and the Catch below only logs that.
            ' Peso is rounded up to whole kilograms, so 3.2 becomes 4.
            altoCaja = CType(SaleOrderDetailForm.ShipperHeightTxt.Text, Single)
            anchoCaja = CType(SaleOrderDetailForm.ShipperWidthTxt.Text, Single)
            largoCaja = CType(SaleOrderDetailForm.ShipperLengthTxt.Text, Single)
            Peso = CType(Math.Ceiling(CType(SaleOrderDetailForm.ShipperWeightTxt.Text, Single)), Integer)
            ' Volumetric weight is height×width×length/5000 in the units typed: a 40×30×20 box
            ' gives 24000/5000 = 4.8. Formatting to "0.00" and converting back to Single keeps two
            ' decimals.
            vol_peso = (altoCaja * anchoCaja * largoCaja / 5000)
            volumetrico = vol_peso.ToString("0.00")

            ' Each dimension is capped the same way. Values of 120 or less pass unchanged, values
            ' above 120 up to 200 are sent as 119, and values above 200 pass as whole numbers.
            ' Unparsable text becomes "0". For example, 150 becomes 119 and 250 stays 250.
            If Single.TryParse(SaleOrderDetailForm.ShipperHeightTxt.Text, medida) Then
                If medida <= 200 Then
                    Me.Alto = If(medida > 120, 119, medida).ToString()
                Else
                    Me.Alto = CInt(medida)
                End If
            Else
                Me.Alto = "0"
            End If

            If Single.TryParse(SaleOrderDetailForm.ShipperWidthTxt.Text, medida) Then
                If medida <= 200 Then
                    Me.Ancho = If(medida > 120, 119, medida).ToString()
                Else
                    Me.Ancho = CInt(medida)
                End If
            Else
                Me.Ancho = "0"
            End If

            If Single.TryParse(SaleOrderDetailForm.ShipperLengthTxt.Text, medida) Then
                If medida <= 200 Then
                    Me.Largo = If(medida > 120, 119, medida).ToString()
                Else
                    Me.Largo = CInt(medida)
                End If
            Else
                Me.Largo = "0"
            End If

            ' Billable weight is the larger of the volumetric and the rounded real weight, rounded
            ' up again. With 4.8 volumetric and Peso 4, kilos is 4.8 and Peso becomes 5. Equal
            ' values take the volumetric branch.
            If volumetrico >= Peso Then
                kilos = volumetrico
            End If
            If Peso > volumetrico Then
                kilos = CType(Peso, Single)
            End If

            Peso = CType(Math.Ceiling(kilos), Integer)

            Dim RedPack_ As New wsRedPack.RedpackWS
            ' guia2 is a form-level field, not a local, so the assembled request survives for
            ' RedPack_label_2.
            guia2 = New wsRedPack.Guia

            ' The value read from RedPack_Cliente_2 goes into the moneda field. The folio becomes
            ' the guide number and the sale order id becomes the reference.
            guia2.moneda = RedPack_Cliente
            guia2.numeroDeGuia = folioredpack2.ToString
            guia2.referencia = sale_order_id
            guia2.flag = 0
            guia2.flagSpecified = True
            guia2.tipoEntrega = New wsRedPack.IdDesc
            guia2.tipoEntrega.id = 2
            guia2.tipoEntrega.descripcion = ""
            guia2.tipoEntrega.idSpecified = True
            guia2.tipoEnvio = New wsRedPack.IdDesc
            guia2.tipoEnvio.id = 1
            guia2.tipoEnvio.descripcion = ""
            guia2.tipoEnvio.idSpecified = True
            guia2.tipoIdentificacion = New wsRedPack.IdDesc
            guia2.tipoIdentificacion.id = 0
            guia2.tipoIdentificacion.descripcion = ""
            guia2.tipoIdentificacion.idSpecified = True
            'Consignatario
            Dim lista As New List(Of wsRedPack.Telefono)
            Dim n As wsRedPack.Telefono
            n = New wsRedPack.Telefono
            n.telefono = dtrw1.Item("contact_phone")
            n.LADA = "NA"
            n.extension = "NA"
            lista.Add(n)
            ' The consignee is the warehouse found by info_to's warehouse_id, so the package
            ' travels from the customer to that warehouse. calle and numeroExterior both receive
            ' address_1. The zip code must parse as Integer, or the Catch logs the error.
            guia2.consignatario = New wsRedPack.Direccion
            guia2.consignatario.nombre_Compania = dtrw1.Item("company")
            guia2.consignatario.calle = dtrw1.Item("address_1")
            guia2.consignatario.colonia_Asentamiento = dtrw1.Item("address_2")
            guia2.consignatario.codigoPostal = Integer.Parse(dtrw1.Item("zipcode").ToString)
            guia2.consignatario.numeroExterior = dtrw1.Item("address_1")
            guia2.consignatario.numeroInterior = "NA"
            guia2.consignatario.codigoPostalSpecified = True
            guia2.consignatario.ciudad = dtrw1.Item("city")
            guia2.consignatario.estado = dtrw1.Item("state")
            guia2.consignatario.contacto = dtrw1.Item("contact_name")
            guia2.consignatario.email = dtrw1.Item("contact_email")
            guia2.consignatario.pais = "México"
            guia2.consignatario.referenciaUbicacion = "NA"
            guia2.consignatario.telefonos = lista.ToArray

            'Remitentes 
            Dim lista2 As New List(Of wsRedPack.Telefono)
            Dim n2 As wsRedPack.Telefono
            n2 = New wsRedPack.Telefono
            n2.telefono = info_from.Rows(0).Item("shipping_phone")
            n2.LADA = "NA"
            n2.extension = "NA"
            lista2.Add(n2)
            ' The sender is the first info_from row, the order's shipping address. Its comments
            ' column is sent as the location reference, and email is fixed to "NA".
            guia2.remitente = New wsRedPack.Direccion
            guia2.remitente.nombre_Compania = info_from.Rows(0).Item("shipping_recipient")
            guia2.remitente.calle = info_from.Rows(0).Item("shipping_address1")
            guia2.remitente.colonia_Asentamiento = info_from.Rows(0).Item("shipping_neighborhood")
            guia2.remitente.codigoPostal = Integer.Parse(info_from.Rows(0).Item("shipping_zipcode").ToString)
            guia2.remitente.numeroExterior = info_from.Rows(0).Item("shipping_address2")
            guia2.remitente.numeroInterior = "NA"
            guia2.remitente.codigoPostalSpecified = True
            guia2.remitente.ciudad = info_from.Rows(0).Item("shipping_city")
            guia2.remitente.estado = info_from.Rows(0).Item("shipping_state")
            guia2.remitente.contacto = info_from.Rows(0).Item("shipping_recipient")
            guia2.remitente.email = "NA"
            guia2.remitente.pais = "México"
            guia2.remitente.referenciaUbicacion = info_from.Rows(0).Item("comments")
            guia2.remitente.telefonos = lista2.ToArray

            'Paquetes
            Dim paquetes As wsRedPack.Paquete
            Dim paquetes_list As List(Of wsRedPack.Paquete)

            paquetes = New wsRedPack.Paquete
            ' The package carries the capped dimensions and the billable weight computed above;
            ' only the first info_product row's seller_sku is used as its description.
            paquetes.alto = Alto
            paquetes.ancho = Ancho
            paquetes.largo = Largo
            paquetes.peso = Peso
            paquetes.descripcion = info_product.Rows(0).Item("seller_sku")
            paquetes.consecutivo = 0
            paquetes.altoSpecified = True
            paquetes.anchoSpecified = True
            paquetes.largoSpecified = True
            paquetes.pesoSpecified = True
            paquetes.consecutivoSpecified = True
            paquetes_list = New List(Of wsRedPack.Paquete)
            paquetes_list.Add(paquetes)
            guia2.paquetes = paquetes_list.ToArray()
            Dim guia_list As New List(Of wsRedPack.Guia)
            guia_list.Add(guia2)

            Dim guiaCobertura As wsRedPack.Guia

            ' A second guide holding only the two zip codes goes to coberturaNacional, to learn
            ' which services reach this route before asking for prices.
            guiaCobertura = New wsRedPack.Guia
            guiaCobertura.remitente = New wsRedPack.Direccion
            guiaCobertura.remitente.codigoPostal = Integer.Parse(info_from.Rows(0).Item("shipping_zipcode").ToString)
            guiaCobertura.remitente.codigoPostalSpecified = True
            guiaCobertura.consignatario = New wsRedPack.Direccion
            guiaCobertura.consignatario.codigoPostal = Integer.Parse(dtrw1.Item("zipcode").ToString)
            guiaCobertura.consignatario.codigoPostalSpecified = True
            Dim vGuiaCobertura As New List(Of wsRedPack.Guia)
            vGuiaCobertura.Add(guiaCobertura)

            ' The coverage response replaces the list, and its first element is read back into
            ' guiaCobertura. The log entry pairs the serialized coverage request with the full
            ' guide list.
            vGuiaCobertura = RedPack_.coberturaNacional(RedPack_PIN, RedPack_ID, True, vGuiaCobertura.ToArray).ToList
            requestJson = Newtonsoft.Json.JsonConvert.SerializeObject(guiaCobertura)
            _addRequestTrack(requestJson, Newtonsoft.Json.JsonConvert.SerializeObject(guia_list), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Cobertura RedPack 2")
            guiaCobertura = vGuiaCobertura.Item(0)

            ' Prices are requested only when at least one coverage entry's equivalencia equals
            ' "DOMICILIO", ignoring case. Otherwise the method ends with no rows added and no
            ' price request logged.
            Dim hayDom As Boolean = False
            For Each c In guiaCobertura.cotizaciones
                If String.Compare(c.tipoServicio.equivalencia, "DOMICILIO", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                    hayDom = True
                End If
            Next

            If hayDom Then
                quoteRequestJson = Newtonsoft.Json.JsonConvert.SerializeObject(guia_list)
                ' cotizacionNacional returns the priced guides. The first one replaces guia2, so
                ' the field now also carries the response's cotizaciones and resultadoConsumoWS.
                guia_list = RedPack_.cotizacionNacional(RedPack_PIN, RedPack_ID, True, guia_list.ToArray).ToList
                guia2 = guia_list.Item(0)
                requestJson = Newtonsoft.Json.JsonConvert.SerializeObject(guia2)
                ' estatus 1 is treated as success. Any other value shows the service's descripcion
                ' and adds no rows, but the request track below is written in both cases.
                If guia2.resultadoConsumoWS.Item(0).estatus = 1 Then
                    For Each c In guia2.cotizaciones
                        ' Only quotes whose service id is 2 become rows, in the grid's column
                        ' order used by fillDataGridView. Each row holds an unchecked box, the
                        ' provider label, the service description, a fixed "10" for days, the
                        ' tariff, and "x8" in the id_rate column.
                        If c.tipoServicio.id = 2 Then
                            Dim p = New String() {False, "REDPACK FENVEVIA 2", c.tipoServicio.descripcion, "10", c.tarifa, "x8"}
                            Me.DataGridViewSrEnvios.Rows.Add(p)
                        End If
                    Next
                Else
                    RadMessageBox.Show("Error en RedPack 2: " & guia2.resultadoConsumoWS.Item(0).descripcion, "Error RedPack 2", MessageBoxButtons.OK, RadMessageIcon.Error)
                End If
                _addRequestTrack(quoteRequestJson, Newtonsoft.Json.JsonConvert.SerializeObject(guia_list), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Cotizacion RedPack 2")
            End If

        Catch ex As Exception
            ' Any failure here, including bad size text or missing rows, shows nothing to the
            ' user. The message is logged with whatever price request had been serialized, which
            ' is empty if the coverage stage failed.
            text_exec = ex.Message
            _addRequestTrack(quoteRequestJson, text_exec, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch Error RedPack 2")
        End Try
    End Sub

    Public Function RedPack_label(sale_order_id As String, id_rate As String, amount As String, tipoServicio As String, user_id_assigned As String)
        ' Issues the label with the first RedPack account for the form-level guia. Only the guide
        ' number and service type are set here, and earlier response fields are cleared. Having no
        ' declared return type, it returns Object holding True or False. On success it stores the
        ' label, records the cost, marks the folio used and registers a return through
        ' _Fedex.CreaDevolucion.
        Dim cmd As New MySqlCommand
        Dim RedPack_ID As Integer
        Dim RedPack_PIN As String
        Dim text_exec As String
        Dim requestJson As String

        cmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_ID'"
        RedPack_ID = _execScalar(cmd)
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_PIN'"
        RedPack_PIN = _execScalar(cmd)
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@user_id_assigned", user_id_assigned)
        ' Same folio selection as the quote, but against sale_order_folio; this folio replaces
        ' whatever guide number guia held.
        cmd.CommandText = "SELECT folio FROM sale_order_folio WHERE estatus=1 AND carrier_id=6 and (user_id_assigned=@user_id_assigned or user_id_assigned=0) order by user_id_assigned desc limit 1"
        folioredpack = _execScalar(cmd)
        requestJson = ""

        Dim vRedpack As New wsRedPack.RedpackWS

        ' These assignments run before the Try, so a guia that is Nothing throws to the caller
        ' unlogged.
        guia.numeroDeGuia = folioredpack.ToString
        guia.cotizaciones = Nothing
        guia.auxiliar = Nothing
        guia.resultadoConsumoWS = Nothing
        guia.tipoServicio = New wsRedPack.IdDesc
        guia.tipoServicio.id = 1
        guia.tipoServicio.descripcion = ""
        guia.tipoServicio.idSpecified = True

        Dim vGuia As New List(Of wsRedPack.Guia)
        vGuia.Add(guia)

        ' Serialized before the call, so the log holds the request even when documentacion throws.
        requestJson = Newtonsoft.Json.JsonConvert.SerializeObject(vGuia)

        Try
            vGuia = vRedpack.documentacion(RedPack_PIN, RedPack_ID, True, vGuia.ToArray).ToList
            guia = vGuia.Item(0)
            ' Same success test as the quote. The label bytes come from the first package only and
            ' are stored as Base64, with the returned numeroDeGuia as the tracking number.
            If guia.resultadoConsumoWS.Item(0).estatus = 1 Then
                Dim strGuide = guia.numeroDeGuia
                Dim base64 = Convert.ToBase64String(guia.paquetes(0).formatoEtiqueta)

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                cmd.Parameters.AddWithValue("@tracking_number", strGuide)
                cmd.Parameters.AddWithValue("@tracking_base64", base64)
                cmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                _InsertUpdateData(cmd)

                ' Reuses @sale_order_id and @tracking_number from the insert above. The next
                ' insert adds only @amount and @user_id, so the order of these statements matters.
                cmd.CommandText = "UPDATE sale_order_warranty SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                _InsertUpdateData(cmd)

                cmd.Parameters.AddWithValue("@amount", amount)
                cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                ' The cost is the amount argument as given; carrier name, service type and
                ' shipment_type 2 are fixed.
                cmd.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) 
                    VALUES(@sale_order_id,@tracking_number,'REDPACK','Terrestre',@amount,2,@user_id, NOW());"
                _InsertUpdateData(cmd)

                SaleOrderDetailForm.TrackingNumberTxt.Text = strGuide

                ' Marks the folio used so the next folio query skips it.
                cmd.CommandText = "UPDATE sale_order_folio SET estatus = 0 WHERE carrier_id=6 AND folio = " & folioredpack
                _InsertUpdateData(cmd)

                SaleOrderDetailForm.TrackingNumberTxt.Text = strGuide


                ' The tracking number just issued links this return record to the label.
                _Fedex.CreaDevolucion(sale_order_id, 1, 8, 1, SaleOrderDetailForm.ProductIdTXT.Text, strGuide, "", 1)

                _addRequestTrack(requestJson, Newtonsoft.Json.JsonConvert.SerializeObject(vGuia), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch RedPack")

                MsgBox("Se creo correctamente la guia para este pedido: " & strGuide, MsgBoxStyle.Information, "Aviso")

                Return True
            Else
                ' A non-1 estatus shows the service's description and logs the full response. An
                ' exception instead logs only the message and shows nothing.
                RadMessageBox.Show("Error en RedPack: " & guia.resultadoConsumoWS.Item(0).descripcion, "Error RedPack", MessageBoxButtons.OK, RadMessageIcon.Error)
                _addRequestTrack(requestJson, Newtonsoft.Json.JsonConvert.SerializeObject(vGuia), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch RedPack")
                Return False
            End If

        Catch ex As Exception
            text_exec = ex.Message
            _addRequestTrack(requestJson, text_exec, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch RedPack")
            Return False
        End Try
    End Function

    Public Function RedPack_label_2(sale_order_id As String, id_rate As String, amount As String, tipoServicio As String, user_id_assigned As String)
        ' Same flow as RedPack_label, but with the second account's keys and the
        ' sale_order_folio_2 table. It works on guia2, which _RedPack_Quote_2 filled with the
        ' addresses, the package and the price response. The log tag is "Merch RedPack 2".
        Dim text_exec As String
        Dim RedPack_ID As Integer
        Dim RedPack_PIN As String

        Dim requestJson As String

        Dim cmdGetConfig As New MySqlCommand
        cmdGetConfig.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_ID_2'"
        RedPack_ID = _execScalar(cmdGetConfig)
        cmdGetConfig.CommandText = "SELECT value FROM m_configuration WHERE name='RedPack_PIN_2'"
        RedPack_PIN = _execScalar(cmdGetConfig)
        cmdGetConfig.Parameters.Clear()
        cmdGetConfig.Parameters.AddWithValue("@user_id_assigned", user_id_assigned)
        ' The folio is re-read with the quote's query, so it matches the one in guia2 unless the
        ' folio table changed between the two calls.
        cmdGetConfig.CommandText = "SELECT folio FROM sale_order_folio_2 WHERE estatus=1 AND carrier_id=6 and (user_id_assigned=@user_id_assigned or user_id_assigned=0) order by user_id_assigned desc limit 1"

        folioredpack2 = _execScalar(cmdGetConfig)
        requestJson = ""

        Dim vRedpack As New wsRedPack.RedpackWS

        ' Runs before the Try, so if no quote has set guia2 the NullReferenceException reaches the
        ' caller unlogged.
        guia2.numeroDeGuia = folioredpack2.ToString
        guia2.cotizaciones = Nothing
        guia2.auxiliar = Nothing
        guia2.resultadoConsumoWS = Nothing
        guia2.tipoServicio = New wsRedPack.IdDesc
        guia2.tipoServicio.id = 1
        guia2.tipoServicio.descripcion = ""
        guia2.tipoServicio.idSpecified = True

        Dim vGuia As New List(Of wsRedPack.Guia)
        vGuia.Add(guia2)

        requestJson = Newtonsoft.Json.JsonConvert.SerializeObject(vGuia)

        Try
            vGuia = vRedpack.documentacion(RedPack_PIN, RedPack_ID, True, vGuia.ToArray).ToList
            guia2 = vGuia.Item(0)
            If guia2.resultadoConsumoWS.Item(0).estatus = 1 Then
                Dim strGuide = guia2.numeroDeGuia
                Dim base64 = Convert.ToBase64String(guia2.paquetes(0).formatoEtiqueta)

                ' The command that read the configuration is reused; clearing it drops
                ' @user_id_assigned before the order parameters are bound.
                cmdGetConfig.Parameters.Clear()
                cmdGetConfig.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                cmdGetConfig.Parameters.AddWithValue("@tracking_number", strGuide)
                cmdGetConfig.Parameters.AddWithValue("@tracking_base64", base64)
                cmdGetConfig.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_number, @tracking_base64,NOW());"
                _InsertUpdateData(cmdGetConfig)

                cmdGetConfig.CommandText = "UPDATE sale_order_warranty SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
                _InsertUpdateData(cmdGetConfig)

                ' Parameters accumulate: this insert binds the two added here plus the three
                ' already bound for the tracking insert and the warranty update.
                cmdGetConfig.Parameters.AddWithValue("@amount", amount)
                cmdGetConfig.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                cmdGetConfig.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) 
                    VALUES(@sale_order_id,@tracking_number,'REDPACK','Terrestre',@amount,2,@user_id, NOW());"
                _InsertUpdateData(cmdGetConfig)

                SaleOrderDetailForm.TrackingNumberTxt.Text = strGuide

                ' Marks the folio used in sale_order_folio_2, the table both _RedPack_Quote_2 and
                ' this method read, so the next quote takes another folio.
                cmdGetConfig.CommandText = "UPDATE sale_order_folio_2 SET estatus = 0 WHERE carrier_id=6 AND folio = " & folioredpack2
                _InsertUpdateData(cmdGetConfig)

                SaleOrderDetailForm.TrackingNumberTxt.Text = strGuide

                _Fedex.CreaDevolucion(sale_order_id, 1, 8, 1, SaleOrderDetailForm.ProductIdTXT.Text, strGuide, "", 1)

                _addRequestTrack(requestJson, Newtonsoft.Json.JsonConvert.SerializeObject(vGuia), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch RedPack 2")

                MsgBox("Se creo correctamente la guia para este pedido: " & strGuide, MsgBoxStyle.Information, "Aviso")

                Return True
            Else
                ' The folio is only marked used on success, so after a failure the same folio is
                ' offered again.
                RadMessageBox.Show("Error en RedPack 2: " & guia2.resultadoConsumoWS.Item(0).descripcion, "Error RedPack", MessageBoxButtons.OK, RadMessageIcon.Error)
                _addRequestTrack(requestJson, Newtonsoft.Json.JsonConvert.SerializeObject(vGuia), "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch RedPack 2")
                Return False
            End If

        Catch ex As Exception
            text_exec = ex.Message
            _addRequestTrack(requestJson, text_exec, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch RedPack 2")
            Return False
        End Try

    End Function

End Class
