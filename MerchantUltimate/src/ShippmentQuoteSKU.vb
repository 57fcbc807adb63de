' Quotes shipping rates for every SKU queued against a destination postal code. On load it lists
' four fixed warehouses as possible origins. Leaving the postal code box, or pressing Enter in it,
' fills the city, state and state code. The quote button then reads each queued SKU's dimensions
' and origin warehouse data and asks each carrier component in turn for rates, adding one grid row
' per rate. The T1Envios and AMPM instances are form fields reused across SKUs and clicks, and
' UpdateProps reloads their order and sender before each quote.
Imports MySqlConnector
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.Modelos.Moova
Public Class ShippmentQuoteSKU

    ''' <summary>
    ''' These carrier components live as long as the form, while the Moova and 3G components are
    ''' created anew for each SKU inside the quote loop.
    ''' </summary>
    Private _99Min As _99Minutos = New _99Minutos()
    Private oT1Envios As New T1Envios()
    Private oAMPM As New AMPM()


    Private Sub ShippmentQuote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Populates TxtShipmentfrom
        Dim oMySqlCommand As New MySqlCommand
        ' The query has no ORDER BY, so the warehouse preselected below is whichever row the
        ' server returns third. Setting SelectedIndex to 2 throws if fewer than three of these ids
        ' exist.
        oMySqlCommand.CommandText = "select warehouse_id,reference from warehouse where warehouse_id in (34,11,28,51)"
        Dim oDataSet As DataSet = _GetDataSet(oMySqlCommand, "ds_warehouse_list")
        With ShipmentFormCB
            .DataSource = oDataSet.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 2
        End With
    End Sub

    ''' <summary>
    ''' IsNumeric accepts values such as "12.5". On failure the target is left unchanged and the
    ''' message is shown.
    ''' </summary>
    Private Function ValidateAndAssignNumericInput(input As String, ByRef targetProperty As String, message As String) As Boolean
        If IsNumeric(input) Then
            targetProperty = input
            Return True
        Else
            MsgBox(message)
            Return False
        End If
    End Function

    Private Function ValidateAndAssignStringInput(input As String, ByRef targetProperty As String, minimumLength As Integer, message As String) As Boolean
        ' The minimum is exclusive: with minimumLength 3, "123" (Len 3) fails and "5000" (Len 4)
        ' passes. Len of Nothing is 0, so an empty box fails too.
        If Len(input) <= minimumLength Then
            MsgBox(message)
            Return False
        Else
            targetProperty = input
            Return True
        End If
    End Function

    'Comparas medidas 
    Private Sub BtnShippmentQuote_Click(sender As Object, e As EventArgs) Handles BtnShippmentQuote.Click
        ShippmentQuoteDataGridView.Rows.Clear()
        Dim oMySqlCommand As New MySqlCommand()

        Dim heigth, width, lenght, weight As String
        Dim ToPostalcode As String
        ' Only the length rule is checked here; ToPostalcode is overwritten for every row by the
        ' CP column of the query result.
        If Not ValidateAndAssignStringInput(TxtShippingPostalcode.Text, ToPostalcode, 3, "Escriba el codigo postal de destino") Then Exit Sub
        ' The label is set only by FillTextBox, so it is empty unless a lookup has run and found a
        ' state code.
        Dim ToStateCode As String = StateCodeLBL.Text
        'Debe de salir el SKU nombre, peso, medidas.
        oMySqlCommand.CommandText =
"
               SELECT
	            a.CP,
	            b.product_id,
	            a.seller_sku,
	            b.height,
	            b.width,
	            b.Length, 
	            b.weight
                FROM
	            QuoteSKU AS a
	            INNER JOIN product AS b ON a.seller_sku = b.seller_sku where a.CP = @cp "
        ' Only SKUs registered in QuoteSKU under this exact postal code text are returned; with no
        ' matches the loop adds nothing.
        oMySqlCommand.Parameters.AddWithValue("@cp", TxtShippingPostalcode.Text)
        Dim oDataSet As DataSet = _GetDataSet(oMySqlCommand, "info_from")


        ' SelectedValue.ToString throws when no warehouse is selected.
        Dim WarehouseID = ShipmentFormCB.SelectedValue.ToString()

        ' The command object is reused: the @cp parameter stays attached, but this query
        ' references only @warehouse_id.
        oMySqlCommand.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
        oMySqlCommand.Parameters.AddWithValue("@warehouse_id", WarehouseID)
        ' The origin fields below all read Rows(0) of this result, so an id with no warehouse row
        ' makes the loop throw on its first SKU.
        Dim oDataSetwarehouse As DataSet = _GetDataSet(oMySqlCommand, "info_from")
        Dim WarehouseName As String = ShipmentFormCB.Text

        ' ItemArray indices follow the SELECT column order: 0 CP, 2 seller_sku, 3 height, 4 width,
        ' 5 Length, 6 weight. Index 1, product_id, isn't read.
        For Each oDataRow As DataRow In oDataSet.Tables(0).Rows
            'Para cada uno de estos SKUS se tiene que cotizar los precios 
            ToPostalcode = oDataRow.ItemArray(0)
            Dim seller_sku As String = oDataRow.ItemArray(2)
            heigth = oDataRow.ItemArray(3)
            width = oDataRow.ItemArray(4)
            lenght = oDataRow.ItemArray(5)
            weight = oDataRow.ItemArray(6)

            ' This one dictionary is passed to every dictionary-based carrier in the loop, not
            ' only the first. The street line joins address_1 and address_2 with a space.
            Dim dictFedex As New Dictionary(Of String, String) From {
                {"SKU", seller_sku},
                {"ToPostalcode", ToPostalcode},
                {"ToStateCode", ToStateCode},
                {"Weight", weight},
                {"Length", lenght},
                {"Width", width},
                {"Height", heigth},
                {"FromPhonenumber", oDataSetwarehouse.Tables(0).Rows(0)("contact_phone")},
                {"FromCity", oDataSetwarehouse.Tables(0).Rows(0)("city")},
                {"FromStateorprovincecode", oDataSetwarehouse.Tables(0).Rows(0)("state")},
                {"FromPostalcode", oDataSetwarehouse.Tables(0).Rows(0)("zipcode")},
                {"FromStreetlines", oDataSetwarehouse.Tables(0).Rows(0)("address_1") & " " & oDataSetwarehouse.Tables(0).Rows(0)("address_2")},
                {"WarehouseName", WarehouseName},
                {"WarehouseID", ShipmentFormCB.SelectedValue.ToString()}
            }

            ' These two objects carry the same origin and destination data as the dictionary, in
            ' the typed form that UpdateProps hands to IGeneralCarrier components. City and state
            ' come from the text boxes that FillTextBox fills.
            Dim oWarehouse As New TableWarehouse With {.contact_phone = oDataSetwarehouse.Tables(0).Rows(0)("contact_phone"),
                                                        .city = oDataSetwarehouse.Tables(0).Rows(0)("city"),
                                                        .state = oDataSetwarehouse.Tables(0).Rows(0)("state"),
                                                        .zipcode = oDataSetwarehouse.Tables(0).Rows(0)("zipcode"),
                                                        .address_1 = oDataSetwarehouse.Tables(0).Rows(0)("address_1"),
                                                        .address_2 = oDataSetwarehouse.Tables(0).Rows(0)("address_2"),
                                                        .warehouse_name = WarehouseName,
                                                        .warehouse_id = ShipmentFormCB.SelectedValue.ToString()
                                                       }

            Dim oOrder = New RequiredCarriersProps With {.shipping_city = TxtShippingCity.Text, .shipping_state = TxtShippingState.Text, .shipping_zipcode = ToPostalcode, .weight = weight,
                    .length = lenght, .width = width, .height = heigth, .multipack_items = New List(Of Product)}
            'fedex
            Dim FedexRate As String() = ModelFedex.GetFedexRateByZip(dictFedex, "FEDEX_EXPRESS_SAVER")
            If Not IsNothing(FedexRate) Then
                ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, FedexRate(0).ToString(), FedexRate(1).ToString(), FedexRate(2).ToString(), FedexRate(3).ToString()})
            Else
                Dim FedexRate2 As String() = ModelFedex.GetFedexRateByZip(dictFedex, "FEDEX_2_DAY_FREIGHT")
                If Not IsNothing(FedexRate2) Then
                    ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, FedexRate2(0).ToString(), FedexRate2(1).ToString(), FedexRate2(2).ToString(), FedexRate2(3).ToString()})
                End If
            End If

            'srenvios
            Dim listRates As List(Of String()) = ModelSrEnvios.QuoteByZip(dictFedex)
            If Not IsNothing(listRates) Then
                For Each rate As String() In listRates
                    ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, rate(0).ToString(), rate(1).ToString(), rate(2).ToString(), rate(3).ToString()})
                Next
            End If
            '99 minutos
            Dim _99MinRatesRequest As Quote99MinByZipRequest = _99Min.GenerateRatesRequest(dictFedex)
            Dim rates99Min As String() = _99Min.QuoteByZip(_99MinRatesRequest)
            If Not IsNothing(rates99Min) Then
                ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, rates99Min(0).ToString(), rates99Min(1).ToString(), rates99Min(2).ToString(), rates99Min(3).ToString()})
            End If
            'Moova
            Dim oMoova As New mdlCodigoEnvio
            Dim oMoovaRequest = oMoova.GenerateRatesRequest(dictFedex)
            Dim response = oMoova.QuoteByZip(oMoovaRequest)
            If Not IsNothing(response) Then
                ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, response(0).ToString(), response(1).ToString(), response(2).ToString(), response(3).ToString()})
            End If
            '3G
            Dim o3Guerras As New mdlTresGuerras(dictFedex)
            Dim response_3G = o3Guerras.QuoteByZip
            If Not IsNothing(response_3G) Then
                ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, response_3G(0).ToString(), response_3G(1).ToString(), response_3G(2).ToString(), response_3G(3).ToString()})
            End If
            'T1
            UpdateProps(oT1Envios, oOrder, oWarehouse)
            Dim rateList = oT1Envios.QuoteList()
            If Not IsNothing(rateList) Then
                For Each rate As String() In rateList
                    ' List-based carriers fill the four rate cells from elements 1 to 4; element 0
                    ' is skipped, unlike the carriers above.
                    ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, rate(1).ToString(), rate(2).ToString(), rate(3).ToString(), rate(4).ToString()})
                Next
            End If
            'ampm
            UpdateProps(oAMPM, oOrder, oWarehouse)
            Dim ratesList4 = oAMPM.QuoteList()
            If Not IsNothing(ratesList4) Then

                For Each rate As String() In ratesList4
                    ShippmentQuoteDataGridView.Rows.Add({seller_sku, oOrder.shipping_zipcode, rate(1).ToString(), rate(2).ToString(), rate(3).ToString(), rate(4).ToString()})
                Next
            End If

            ' Refreshing after each SKU repaints the grid with rows added so far while the loop
            ' continues.
            ShippmentQuoteDataGridView.Refresh()
            registros.Refresh()
        Next
        ' Shown after the loop whether or not any rates came back. An exception from a carrier
        ' leaves the handler before this line.
        Telerik.WinControls.RadMessageBox.Show("Proceso terminado con exito ", "", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
    End Sub

    'Funcion para actualizar las propiedades 
    Private Sub UpdateProps(carrierEntity As IGeneralCarrier, order As RequiredCarriersProps, sender As TableWarehouse)
        carrierEntity.Order = order
        carrierEntity.Sender = sender
        carrierEntity.Order.QuoteByZip = True
        carrierEntity.Order.Guides = 1
    End Sub

    Private Sub TxtShippingPostalcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShippingPostalcode.KeyPress
        ' Pressing Enter runs the lookup, and leaving the box runs it again, so Enter followed by
        ' Tab queries twice.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            FillTextBox()
        End If
    End Sub

    Private Sub TxtShippingPostalcode_Leave(sender As Object, e As EventArgs) Handles TxtShippingPostalcode.Leave
        FillTextBox()
    End Sub

    ''' <summary>
    ''' Looks up municipality and state for the typed postal code, then the state_2 code for that
    ''' state name. When the postal code isn't found, city, state and code keep their previous
    ''' values.
    ''' </summary>
    Private Sub FillTextBox()
        Try
            Dim oMySqlCommand As New MySqlCommand()
            Dim rowInfo As DataRow = ModelFedex._getPostalCodeinfo(TxtShippingPostalcode.Text)
            Dim State_2 As String
            If rowInfo IsNot Nothing Then
                TxtShippingCity.Text = rowInfo("d_municipality")
                TxtShippingState.Text = rowInfo("d_state")
                ' The match is on the state name text just written to TxtShippingState, so the
                ' code depends on that name matching m_statecode exactly.
                oMySqlCommand.CommandText = "SELECT state_2 FROM m_statecode WHERE state_name = @state_name limit 1"
                oMySqlCommand.Parameters.AddWithValue("@state_name", TxtShippingState.Text)
                State_2 = _execScalar(oMySqlCommand)
                If IsDBNull(State_2) Then
                    StateCodeLBL.Text = ""
                Else
                    StateCodeLBL.Text = State_2
                End If
            End If
        Catch ex As Exception
            ' Any failure here is reported in a message box, and fields already written keep their
            ' new values.
            MsgBox("Ocurrio un error: " & ex.Message, vbCritical, "Error")
        End Try
    End Sub

    Private Sub LenghtTXT_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Allows digits, control keys such as Backspace, and '.'. The dot count isn't limited, so
        ' text like "1.2.3" can still be typed.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub WidthTXT_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Same filter as the length box: digits, control keys and '.' only.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub HeightTXT_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Same digit, control key and dot filter for height.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub WeightTXT_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Same filter for weight, so decimal weights such as "2.5" can be typed.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

End Class
