' Quotes FedEx shipping for a return and then creates a label for the rate the user picks on this
' form. _fedex_quote reads the recipient fields and package dimensions from SaleOrderDetailForm,
' builds a JSON rate request, and adds each successful quote as a row in DataGridViewSrEnvios.
' Every rate request, whether it succeeds, fails or throws, is recorded through
' ModelMain._addRequestTrack. btnCreateLabel_Click reads the first checked row of that grid, maps
' its id_rate to one of the carrier objects held in fields, copies the row's values onto that
' carrier's Order and calls CreateLabel. The grid links the two methods: a row must exist and be
' checked before a label can be made.
Imports MerchantBLLWPF
Imports MerchantBLLWPF.wsRedPack
Imports MerchantBLLWinForm
Imports MySqlConnector
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports PdfPrintingNet

Partial Public Class ShippmentReturnList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Validation stops at the first missing field, shows a message and sends no request. info_to
    ''' is late bound and must expose Tables(0).Rows(0) with a zipcode column. If it has another
    ''' shape, the error is raised while the JSON is built, which happens before the Try, so it
    ''' reaches the caller.
    ''' </summary>
    Private Sub _fedex_quote(info_to As Object)
        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperNameTxt.Text) Then
            MsgBox("Complete campo Destinatario")
            Exit Sub
        End If
        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperAddressLine1Txt.Text) Then
            MsgBox("Complete campo Calle")
            Exit Sub
        End If
        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperAddressLine2Txt.Text) Then
            MsgBox("Complete campo Numero Exterior")
            Exit Sub
        End If
        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperZipCodeTxt.Text) Then
            MsgBox("Complete campo Codigo Postal")
            Exit Sub
        End If
        ' Captured once its emptiness check has passed, and sent below as from_postalcode.
        Dim to_postalcode As String = SaleOrderDetailForm.ShipperZipCodeTxt.Text
        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperStateTxt.Text) Then
            MsgBox("Complete campo Estado")
            Exit Sub
        End If


        If IsDBNull(SaleOrderDetailForm.ShipperStateCodeLBL.Text) Or IsNothing(SaleOrderDetailForm.ShipperStateCodeLBL.Text) Then
            MsgBox("Complete campo Estado")
            Exit Sub
        End If

        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperCityTxt.Text) Then
            MsgBox("Complete campo Ciudad")
            Exit Sub
        End If

        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperNeighborhoodTxt.Text) Then
            MsgBox("Complete campo Colonia")
            Exit Sub
        End If
        If String.IsNullOrEmpty(SaleOrderDetailForm.ShipperPhoneTxt.Text) Then
            MsgBox("Complete campo Telefono")
            Exit Sub
        End If

        'here validate customer dimensions
        Dim customerWeight As Integer
        ' IsNumeric accepts decimals, and the implicit conversion to Integer rounds them, so "2.7"
        ' becomes 3. The same rule applies to the length, width and height below, so the request
        ' always carries whole numbers.
        If IsNumeric(SaleOrderDetailForm.ShipperWeightTxt.Text) Then
            customerWeight = SaleOrderDetailForm.ShipperWeightTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        Dim customerLength As Integer
        If IsNumeric(SaleOrderDetailForm.ShipperLengthTxt.Text) Then
            customerLength = SaleOrderDetailForm.ShipperLengthTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        Dim customerWidth As Integer
        If IsNumeric(SaleOrderDetailForm.ShipperWidthTxt.Text) Then
            customerWidth = SaleOrderDetailForm.ShipperWidthTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        Dim customerHeigth As Integer
        If IsNumeric(SaleOrderDetailForm.ShipperHeightTxt.Text) Then
            customerHeigth = SaleOrderDetailForm.ShipperHeightTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        ' Only the weight, the dimensions, both postal codes, the fixed state code DF and the
        ' service type carry data. The name, phone, street and city fields are sent empty or as a
        ' single space. Values are concatenated without JSON escaping, so they must not contain
        ' double quotes.
        Dim infoFedex As String
        infoFedex = "{""weight"":""" & customerWeight & """, 
                    ""length"":""" & customerLength & """, 
                    ""width"":""" & customerWidth & """, 
                    ""height"":""" & customerHeigth & """, 
                    ""to_personname"":"" "", 
                    ""to_phoneNumber"":"""", 
                    ""to_streetlines"":"""", 
                    ""to_city"":"" "", 
                    ""to_stateorprovincecode"":"""",
                    ""to_postalcode"":""" & info_to.Tables(0).Rows(0).Item("zipcode") & """,
                    ""from_personname"":"" "", 
                    ""from_phoneNumber"":"" "", 
                    ""from_streetlines"":"" "", 
                    ""from_city"":"" "", 
                    ""from_stateorprovincecode"":""DF"",
                    ""from_postalcode"":""" & to_postalcode & """,
                    ""service_type"": ""FEDEX_EXPRESS_SAVER""}" 'here the option service_type: FEDEX_2_DAY_FREIGHT or FEDEX_EXPRESS_SAVER

        'Fedex pld
        Try
            Dim resp_fedex_request As String = ModelFedex._getFedexRate(infoFedex)
            Dim fedexresp As JObject = JObject.Parse(resp_fedex_request)
            ' msg is read before the error flag is checked. If the response has no msg token,
            ' ToString on Nothing throws and the outer Catch handles it.
            Dim msg_fedex As String = fedexresp.SelectToken("msg").ToString()
            ' An error flag of "1" means the express-saver quote was refused. The refusal is
            ' logged, and the code retries with FEDEX_2_DAY_FREIGHT, sending the same body with
            ' only service_type changed.
            If fedexresp.SelectToken("error") = "1" Then
                MsgBox("No se pudo cotizar Lormelix-Fedex: " & msg_fedex, MsgBoxStyle.Critical, "Error")
                'record for requests traking
                ModelMain._addRequestTrack(infoFedex, resp_fedex_request, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Fedex")
                'here add fedex FEDEX_2_DAY_FREIGHT to get the price
                infoFedex = "{""weight"":""" & customerWeight & """, 
                    ""length"":""" & customerLength & """, 
                    ""width"":""" & customerWidth & """, 
                    ""height"":""" & customerHeigth & """, 
                    ""to_personname"":"" "", 
                    ""to_phoneNumber"":"""", 
                    ""to_streetlines"":"""", 
                    ""to_city"":"" "", 
                    ""to_stateorprovincecode"":"""",
                    ""to_postalcode"":""" & info_to.Tables(0).Rows(0).Item("zipcode") & """,
                    ""from_personname"":"" "", 
                    ""from_phoneNumber"":"" "", 
                    ""from_streetlines"":"" "", 
                    ""from_city"":"" "", 
                    ""from_stateorprovincecode"":""DF"",
                    ""from_postalcode"":""" & to_postalcode & """,
                    ""service_type"": ""FEDEX_2_DAY_FREIGHT""}" 'here the option service_type: FEDEX_2_DAY_FREIGHT or FEDEX_EXPRESS_SAVER
                ' This inner Try reports a failure of the fallback request with its own message,
                ' so that failure never reaches the outer handler.
                Try
                    Dim resp_fedex_request2Days As String = ModelFedex._getFedexRate(infoFedex)
                    Dim fedexresp2Days As JObject = JObject.Parse(resp_fedex_request2Days)
                    If fedexresp2Days.SelectToken("error") = "1" Then
                        Dim msg_fedex2Days As String = fedexresp2Days.SelectToken("msg").ToString()
                        MsgBox("No se pudo cotizar Lormelix-Fedex: " & msg_fedex2Days, MsgBoxStyle.Critical, "Error")
                    Else


                        ' The first cell is False, so the row starts unchecked and the user must
                        ' tick it before creating a label. The "x2" tag sets this row apart from
                        ' the express-saver row, which is tagged "x1".
                        Dim fila_fedex2Days As String() = New String() {False, "FEDEX FENVEVIA", "Fedex Pesado Economico", "5", fedexresp2Days.SelectToken("amount"), "x2"}
                        DataGridViewSrEnvios.Rows.Add(fila_fedex2Days)
                    End If
                    'record for requests traking
                    ModelMain._addRequestTrack(infoFedex, resp_fedex_request2Days, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Fedex")
                Catch ex As Exception
                    MsgBox("No se pudo cotizar Lormelix-Fedex (FEDEX_2_DAY_FREIGHT): " & ex.Message, MsgBoxStyle.Critical, "Error")
                    'record for requests traking
                    ModelMain._addRequestTrack(infoFedex, ex.Message, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Fedex")
                End Try
            Else
                ' On success only the express-saver row is added. The two-day freight option is
                ' never requested in this case.
                Dim fila_fedex As String() = New String() {False, "Fedex FENVEVIA", "FEDEX_EXPRESS_SAVER", "5", fedexresp.SelectToken("amount"), "x1"}
                DataGridViewSrEnvios.Rows.Add(fila_fedex)
                'record for requests traking
                ModelMain._addRequestTrack(infoFedex, resp_fedex_request, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Fedex")
            End If
        Catch ex As Exception
            ' Handles a failed call, an unparseable response or a missing msg token on the first
            ' request, and logs the exception message in place of a response.
            MsgBox("No se pudo cotizar Lormelix-Fedex: " & ex.Message, MsgBoxStyle.Critical, "Error")
            'record for requests traking
            ModelMain._addRequestTrack(infoFedex, ex.Message, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Fedex")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the checked quote row into a label. Nothing happens when no row is checked or when the
    ''' row's id_rate maps to no carrier. On success it refreshes the order form and closes this
    ''' form.
    ''' </summary>
    Private Sub btnCreateLabel_Click(sender As Object, e As EventArgs) Handles btnCreateLabel.Click
        Dim orderId As Integer
        Dim idRate = "0"
        Dim carrier = "NA"
        Dim serviceType = "NA"
        Dim amount = "0"

        'validar si se selecciono una tarifa
        For Each fila As DataGridViewRow In DataGridViewSrEnvios.Rows
            ' A Nothing cell converts to False. Only the first checked row is used and any later
            ' checked rows are ignored.
            Dim checkCell As Boolean = fila.Cells("chk").Value
            If checkCell Then
                idRate = fila.Cells("id_rate").Value
                carrier = fila.Cells("provider").Value
                serviceType = fila.Cells("service_level_name").Value
                amount = fila.Cells("total_pricing").Value
                Exit For
            End If
        Next
        ' CInt throws if the order id text is not numeric. This runs even when no row is checked,
        ' before the carrier check below.
        orderId = CInt(SaleOrderDetailForm.SaleOrderIdTxt.Text)

        _SelectedCarrier = Nothing
        Select Case idRate
            Case "1"
                _SelectedCarrier = _Fedex
            Case "13"
                _SelectedCarrier = _SrEnvios
            Case "19"
                _SelectedCarrier = _99Minutos
            ' Select Case branches do not fall through, so "42" and "46" run empty branches and
            ' leave _SelectedCarrier as Nothing; only "47" assigns _AMPM.
            Case "42"
            Case "46"
            Case "47"
                _SelectedCarrier = _AMPM
            Case Else
                ' Example: an id_rate of "T1-88" is stripped to "88", and that value becomes
                ' FinalCarrierId.
                If idRate.StartsWith("T1-") Then
                    idRate = idRate.Replace("T1-", "")
                    _SelectedCarrier = _T1Envios
                End If
        End Select

        ' Catches ids that matched nothing, no row checked (idRate stays "0") and carrier fields
        ' never assigned. _SelectedCarrier is cleared before the Select Case on every click.
        If _SelectedCarrier Is Nothing Then
            Return
        End If

        ' The selected carrier's Order receives the values of the chosen row, and CreateLabel then
        ' works from them.
        _SelectedCarrier.Order.ServiceType = serviceType
        _SelectedCarrier.Order.FinalCarrier = carrier
        _SelectedCarrier.Order.FinalCarrierId = idRate
        ' Throws if the chosen row's total_pricing is not numeric. With no row chosen the method
        ' has already returned at that point.
        _SelectedCarrier.Order.AmountQuote = Double.Parse(amount)
        _SelectedCarrier.Order.UpdateHeader = 0

        ' If CreateLabel returns False, the form and its grid stay as they are, so the user can
        ' choose another rate and try again.
        If _SelectedCarrier.CreateLabel() Then
            MsgBox(String.Format("Se creo correctamente la guia para este pedido: {0}.", orderId), MsgBoxStyle.Information, "Aviso")
            ' Shows the chosen carrier on the order form, which stays open after this one is
            ' disposed.
            SaleOrderDetailForm.CarrierTxt.Text = carrier

            'refresh on main form
            SaleOrderDetailForm._loadReturnLabels()
            Me.Dispose()
        End If
    End Sub

End Class
