Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.IO
Imports MySqlConnector
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports MerchantBLLWPF


Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

#Region "Label Return"

    ''' <summary>
    ''' Checks the shipper fields on the form and builds a JSON body. The shipper is the sender and
    ''' the warehouse row with id 28 is the recipient. It posts that body to the label endpoint
    ''' stored in m_configuration, saves the returned tracking number in return_tracking_number, and
    ''' opens the label link. Every failed check shows a message and leaves before any query or HTTP
    ''' call runs.
    ''' </summary>
    Private Sub BtnReturnLabel_Click(sender As Object, e As EventArgs)


        ' The four dimensions only need to pass IsNumeric and are kept as typed. They are sent as
        ' JSON string values, not numbers, so a weight of 2.5 goes out as "weight":"2.5".
        Dim myWeight As String
        If IsNumeric(ShipperWeightTxt.Text) Then
            myWeight = ShipperWeightTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        Dim myLength As String
        If IsNumeric(ShipperLengthTxt.Text) Then
            myLength = ShipperLengthTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        Dim myWidth As String
        If IsNumeric(ShipperWidthTxt.Text) Then
            myWidth = ShipperWidthTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        Dim myHeight As String
        If IsNumeric(ShipperHeightTxt.Text) Then
            myHeight = ShipperHeightTxt.Text
        Else
            MsgBox("Escriba las dimensiones del producto")
            Exit Sub
        End If

        ' Name, phone, street, city and zip code are rejected at four characters or fewer, so they
        ' need at least five. The exterior number needs one character and the state code two. For
        ' example, a zip code of 1234 is refused and 12345 passes. Len of an empty text is 0, so
        ' blank fields always fail.
        If Len(ShipperNameTxt.Text) <= 4 Then
            MsgBox("Escriba el nombre del Remitente")
            Exit Sub
        End If

        Dim myShipperName As String
        myShipperName = ShipperNameTxt.Text

        If Len(ShipperPhoneTxt.Text) <= 4 Then
            MsgBox("Escriba el telefono del Remitente")
            Exit Sub
        End If

        Dim myShipperPhone As String
        myShipperPhone = ShipperPhoneTxt.Text

        If Len(ShipperAddressLine1Txt.Text) <= 4 Then
            MsgBox("Escriba la calle del Remitente")
            Exit Sub
        End If

        If Len(ShipperAddressLine2Txt.Text) <= 0 Then
            MsgBox("Escriba el numero exterior del Remitente")
            Exit Sub
        End If

        If Len(ShipperCityTxt.Text) <= 4 Then
            MsgBox("Escriba la ciudad del Remitente")
            Exit Sub
        End If

        Dim myShipperCity As String
        myShipperCity = ShipperCityTxt.Text

        ' The state code is read from a label rather than a text box, so its text must already be
        ' set elsewhere on the form.
        If Len(ShipperStateCodeLBL.Text) <= 1 Then
            MsgBox("Escriba el estado del Remitente")
            Exit Sub
        End If

        Dim myShipperState As String
        myShipperState = ShipperStateCodeLBL.Text


        If Len(ShipperZipCodeTxt.Text) <= 4 Then
            MsgBox("Escriba el codigo postal del Remitente")
            Exit Sub
        End If

        Dim myShipperZipCode As String
        myShipperZipCode = ShipperZipCodeTxt.Text

        ' Street and exterior number are joined with one space, so "Reforma" and "222" become
        ' "Reforma 222" in shipper_streetlines.
        Dim calles As String
        calles = ShipperAddressLine1Txt.Text + " " + ShipperAddressLine2Txt.Text

        ' The recipient values come from the first row of this query's first table. This runs
        ' before the Try block, so a missing row fails at Rows(0) without reaching the Catch
        ' below.
        Dim MySqlCommand As New MySqlConnector.MySqlCommand
        MySqlCommand.CommandText = "select * from warehouse where warehouse_id = 28;"
        Dim ds_from As DataSet
        ds_from = ModelMain._GetDataSet(MySqlCommand, "info_from")
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader = Nothing


        Dim data As String

        ' The body is built by concatenation. Text from the form and the warehouse row goes
        ' through JsonText. The dimensions are placed between literal quotes. shipping_address2 is
        ' a fixed single space and the recipient state code is the fixed text "DF". The warehouse
        ' address_2 is sent under "comments". The line breaks and padding only format the text.
        data = "{" _
            & """weight"":""" & myWeight & """, " & vbCrLf _
            & "                        ""length"":""" & myLength & """, " & vbCrLf _
            & "                        ""width"":""" & myWidth & """, " & vbCrLf _
            & "                        ""height"":""" & myHeight & """, " & vbCrLf _
            & "                        ""shipper_name"":" & JsonText(myShipperName) & ", " & vbCrLf _
            & "                        ""shipper_phone"":" & JsonText(myShipperPhone) & ", " & vbCrLf _
            & "                        ""shipper_streetlines"":" & JsonText(calles) & ", " & vbCrLf _
            & "                        ""shipper_city"":" & JsonText(myShipperCity) & ", " & vbCrLf _
            & "                        ""shipper_statecode"":" & JsonText(myShipperState) & "," & vbCrLf _
            & "                        ""shipper_zipcode"":" & JsonText(myShipperZipCode) & "," & vbCrLf _
            & "                        ""shipping_recipient"":" & JsonText(ds_from.Tables(0).Rows(0)("contact_name")) & "," & vbCrLf _
            & "                        ""shipping_company"":" & JsonText(ds_from.Tables(0).Rows(0)("company")) & "," & vbCrLf _
            & "                        ""shipping_phone"":" & JsonText(ds_from.Tables(0).Rows(0)("contact_phone")) & "," & vbCrLf _
            & "                        ""shipping_address1"":" & JsonText(ds_from.Tables(0).Rows(0)("address_1")) & "," & vbCrLf _
            & "                        ""shipping_address2"":"" ""," & vbCrLf _
            & "                        ""comments"":" & JsonText(ds_from.Tables(0).Rows(0)("address_2")) & "," & vbCrLf _
            & "                        ""shipping_city"":" & JsonText(ds_from.Tables(0).Rows(0)("city")) & "," & vbCrLf _
            & "                        ""shippinig_statecode"":""DF""," & vbCrLf _
            & "                        ""shipping_zipcode"":" & JsonText(ds_from.Tables(0).Rows(0)("zipcode")) & "," & vbCrLf _
            & "                        ""reference_order_number"":" & JsonText(ReferenceOrderTxt.Text) & "," & vbCrLf _
            & "                        ""sale_order_id"":" & JsonText(SaleOrderIdTxt.Text) & "," & vbCrLf _
            & "                        ""user_id"":" & JsonText(MDIParent1.UserID_lbl.Text) & "                  " & vbCrLf _
            & "                        }"

        Try
            Dim MySqlCommandConfig As New MySqlConnector.MySqlCommand

            ' The create-label URL is not in the code. It is the value of the
            ' ENDPOINT_FEDEXCREATELABEL row in m_configuration.
            MySqlCommandConfig.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEXCREATELABEL';"
            Dim url_label As String = ModelMain._execScalar(MySqlCommandConfig)

            ' The length passed to Write comes from the UTF-8 bytes, not the string. A character
            ' such as "ñ" takes two bytes, so counting characters would cut the body short.
            request = WebRequest.Create(url_label)
            request.Method = "POST"
            request.ContentType = "application/json"
            Using requestStream As Stream = request.GetRequestStream()
                requestStream.Write(Encoding.UTF8.GetBytes(data), 0, Encoding.UTF8.GetBytes(data).Count)
            End Using


            ' The whole response is read and parsed as JSON. An HTTP error status makes
            ' GetResponse throw a WebException, and text that is not JSON makes JObject.Parse
            ' throw. Both cases land in the Catch with nothing saved.
            response = request.GetResponse()
            reader = New StreamReader(response.GetResponseStream())
            Dim html As String = reader.ReadToEnd()

            Dim jo As JObject = JObject.Parse(html)
            ' Only an "error" value of "1" is treated as failure: its "msg" is shown and nothing
            ' is stored. An absent error token gives no match, so the flow goes on.
            If CStr(jo.SelectToken("error")) = "1" Then
                MsgBox("Ocurrio un problema: " + jo.SelectToken("msg").ToString(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            ' The tracking number is shown to the user before it is written. If the response lacks
            ' "tracking_number", ToString on the missing token throws and the Catch reports it
            ' before any insert. date_created uses the database server's NOW().
            Dim MysqlCommandLabelGuide As New MySqlConnector.MySqlCommand
            MsgBox("Se genero numero de guia : " + jo.SelectToken("tracking_number").ToString(), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso")
            MysqlCommandLabelGuide.CommandText = "INSERT INTO return_tracking_number (sale_order_id,return_tracking_number,user_id,date_created) " &
                "VALUES(@sale_order_id, @return_tracking_number, @user_id, NOW());"
            MysqlCommandLabelGuide.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
            MysqlCommandLabelGuide.Parameters.AddWithValue("@return_tracking_number", jo.SelectToken("tracking_number").ToString())
            MysqlCommandLabelGuide.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)

            ModelMain._execScalar(MysqlCommandLabelGuide)


            ' The same config command is reused with new text. The label link is the
            ' ENDPOINT_FEDEXURLLABEL base plus the response's "url" value joined directly, with no
            ' separator added. Process.Start opens it with the system's default handler for that
            ' address.
            MySqlCommandConfig.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEXURLLABEL';"
            url_label = ModelMain._execScalar(MySqlCommandConfig)
            Process.Start(url_label + jo.SelectToken("url").ToString())


            ' _loadReturnLabels runs only after the tracking row is inserted and the label is
            ' opened. Any failure before this point skips it.
            _loadReturnLabels()

        Catch ex As Exception
            MsgBox("Ocurrio un problema: " + ex.Message(), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        Finally
            ' The Finally block runs on every path, including the Exit Sub calls inside the Try.
            ' The null checks are needed because a failure can happen before the reader or
            ' response is assigned.
            If reader IsNot Nothing Then reader.Close()
            If response IsNot Nothing Then response.Close()
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Copies the current order and product ids onto the ShippmentReturnList default instance
    ''' before ShowDialog. ShowDialog then blocks this form until that dialog closes.
    ''' </summary>
    Private Sub BtnFedexRate_Click(sender As Object, e As EventArgs) Handles BtnShippmentReturnList.Click
        ShippmentReturnList.SaleOrderIdLbl.Text = SaleOrderIdTxt.Text
        ShippmentReturnList.ProductIdLbl.Text = ProductIdTXT.Text
        ShippmentReturnList.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only a double-click in column 2 acts. The tracking number and carrier come from CurrentRow,
    ''' which a double-click has already moved to the clicked row. MultiguiaChkBox picks the
    ''' ModelSales method, and only the multi-label variant receives the row index. Any exception,
    ''' such as a DBNull cell that cannot be assigned to a String, is shown in a message box.
    ''' </summary>
    Private Sub ForwardLabelsGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles ForwardLabelsGridView.CellDoubleClick
        Try
            If e.ColumnIndex = 2 Then
                Dim sale_order_id As String = SaleOrderIdTxt.Text
                Dim tracking_number As String = ForwardLabelsGridView.CurrentRow.Cells("tracking_number").Value
                Dim carrier_name As String = ForwardLabelsGridView.CurrentRow.Cells("carrier_name").Value
                Dim Row As Integer = ForwardLabelsGridView.CurrentRow.Index
                If MultiguiaChkBox.Checked = True Then
                    ModelSales._getBase64TrackingLabelNew(sale_order_id, tracking_number,
                                          Row, carrier_name)
                Else
                    ModelSales._getBase64TrackingLabel(sale_order_id, tracking_number,
                                       carrier_name)

                End If
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click in column 0 disposes the ReturnsForm default instance, so the next reference
    ''' creates a fresh form. That form opens on the clicked return's id, and SourceLBL is set to
    ''' "0". There is no Try here, so an empty id_return cell throws straight out of the handler.
    ''' </summary>
    Private Sub DataGridViewReturns_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles _
        DataGridViewReturns.CellDoubleClick
        If e.ColumnIndex = 0 Then
            ReturnsForm.Dispose()
            Dim return_id As Integer = DataGridViewReturns.CurrentRow.Cells("id_return").Value
            ReturnsForm.SourceLBL.Text = 0
            ReturnsForm.ReturnIdTXT.Text = return_id
            ReturnsForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' After a Yes answer, creates a return for this order using fixed ids. Channel, carrier,
    ''' status and reason are all 1, the merchandise state is 7, and comments are empty. The
    ''' quantity is converted with CInt, so non-numeric text in QuantityTxt throws, and nothing here
    ''' catches it. The new return then opens in a fresh ReturnsForm, the same way as the returns
    ''' grid.
    ''' </summary>
    Private Sub BtnCrearDev_Click(sender As Object, e As EventArgs) Handles BtnCrearDev.Click
        Dim dialogOption As DialogResult =
                RadMessageBox.Show("¿Desea crear una devolucion de este pedido?", "Atención", MessageBoxButtons.YesNo,
                                   RadMessageIcon.Question)
        If dialogOption = DialogResult.Yes Then

            Dim Product_id As String
            Dim sKU As String
            Dim RefOrder As String
            Dim TrackNum As String
            Dim MyCurrentStatus As Integer
            Dim MyReasonId As Integer
            Dim MyCarrierId As Integer
            Dim MyCtdCreada As Integer
            Dim MyComments As String
            Dim MyMerchandiseStateId As Integer
            Product_id = ProductIdTXT.Text
            sKU = SellerSkuTxt.Text
            RefOrder = ReferenceOrderTxt.Text
            TrackNum = TrackingNumberTxt.Text
            Dim MyChannelId As Integer = 1
            MyCtdCreada = CInt(QuantityTxt.Text)
            MyCarrierId = 1
            MyCurrentStatus = 1
            MyReasonId = 1
            MyComments = ""
            MyMerchandiseStateId = 7

            ' The value returned by _addReturn is used as the new return id. It is stored as an
            ' Integer, shown in the confirmation message, and passed to ReturnsForm.
            Dim MyReturnID = ModelReturns._addReturn(Product_id, sKU, RefOrder, MyChannelId, TrackNum,
                                                     MyCarrierId, MyCurrentStatus, MyReasonId, MyMerchandiseStateId,
                                                     MyCtdCreada, MyComments, SaleOrderIdTxt.Text)
            Dim response As Integer
            response = MyReturnID
            MsgBox("Se creo correctamente la devolucion: " & response, MsgBoxStyle.Information, "Aviso")
            ReturnsForm.Dispose()
            ReturnsForm.SourceLBL.Text = 0
            ReturnsForm.ReturnIdTXT.Text = response
            ReturnsForm.Show()

        End If

    End Sub

    ''' <summary>
    ''' Passes the order and product ids and the four warranty dimension texts unchanged to the
    ''' ShipmentWarranty default instance, then shows it modally.
    ''' </summary>
    Private Sub BtnShippmentWarranty_Click(sender As Object, e As EventArgs) Handles BtnShippmentWarranty.Click
        ShipmentWarranty.SaleOrderIdLbl.Text = SaleOrderIdTxt.Text
        ShipmentWarranty.ProductIdLbl.Text = ProductIdTXT.Text

        ShipmentWarranty.WarrantyWidthTxt.Text = WarrantyWidthTxt.Text
        ShipmentWarranty.WarrantyLengthTxt.Text = WarrantyLengthTxt.Text
        ShipmentWarranty.WarrantyHeightTxt.Text = WarrantyHeightTxt.Text
        ShipmentWarranty.WarrantyWeightTxt.Text = WarrantyWeightTxt.Text
        ShipmentWarranty.ShowDialog()
    End Sub

    ''' <summary>
    ''' Works like the forward-label grid: column 2, values from CurrentRow, and the checkbox
    ''' choosing the multi-label variant. Here MultiguiaWarrantyChBox picks between the warranty
    ''' versions of the ModelSales methods.
    ''' </summary>
    Private Sub WarrantyDataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles _
        WarrantyDataGridView.CellDoubleClick
        Try
            If e.ColumnIndex = 2 Then
                Dim sale_order_id As String = SaleOrderIdTxt.Text
                Dim tracking_number As String = WarrantyDataGridView.CurrentRow.Cells("tracking_number").Value
                Dim carrier_name As String = WarrantyDataGridView.CurrentRow.Cells("carrier_name").Value
                Dim Row As Integer = WarrantyDataGridView.CurrentRow.Index
                If MultiguiaWarrantyChBox.Checked = True Then
                    ModelSales._getBase64TrackingLabelNewWarranty(sale_order_id, tracking_number,
                                          Row, carrier_name)
                Else
                    ModelSales._getBase64TrackingLabelWarranty(sale_order_id, tracking_number,
                                       carrier_name)

                End If
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub


#Region "Guias de Retorno"

    ''' <summary>
    ''' This grid always uses the single-label _getBase64TrackingLabel, whatever the multi-label
    ''' checkboxes say. It has no Try, so failures in the cell reads or the call are not caught
    ''' here.
    ''' </summary>
    Private Sub DataGridViewReturnLabel_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles _
        DataGridViewReturnLabel.CellDoubleClick
        If e.ColumnIndex = 2 Then
            Dim sale_order_id As String = SaleOrderIdTxt.Text
            Dim tracking_number As String = DataGridViewReturnLabel.CurrentRow.Cells("tracking_number").Value
            Dim carrier_name As String = DataGridViewReturnLabel.CurrentRow.Cells("carrier_name").Value
            ModelSales._getBase64TrackingLabel(sale_order_id, tracking_number, carrier_name)

        End If
    End Sub

#End Region

    ''' <summary>
    ''' When the tracking number box holds six characters or fewer, the user is asked for one.
    ''' Otherwise the existing text is saved again as it stands. For example, "12345" triggers the
    ''' prompt and "1234567" is rewritten unchanged. InputBox returns an empty string on Cancel, not
    ''' Nothing, so the loop ends after one prompt.
    ''' </summary>
    Private Sub BtnChangeTrackingNumber_Click(sender As Object, e As EventArgs) Handles BtnChangeTrackingNumber.Click
        Dim trackingNumber As String
        trackingNumber = "0"
        If Len(TrackingNumberTxt.Text) <= 6 Then
            Do
                trackingNumber = InputBox("Ingresar el numero de seguimiento (sin espacio ni guiones)",
                                            "Numero de Seguimiento")
            Loop While IsNothing(trackingNumber)
        Else
            trackingNumber = TrackingNumberTxt.Text
        End If

        ' An empty entry or the starting value "0" leaves without changing the box or the
        ' database.
        If trackingNumber = "0" OrElse String.IsNullOrEmpty(trackingNumber) Then
            Exit Sub
        End If


        ' The box is updated before the UPDATE runs, so it shows the new number even if the write
        ' fails.
        TrackingNumberTxt.Text = trackingNumber

        Dim MysqlCommandUpdateTracking As New MySqlConnector.MySqlCommand
        MysqlCommandUpdateTracking.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
        MysqlCommandUpdateTracking.Parameters.AddWithValue("@tracking_number", trackingNumber)
        MysqlCommandUpdateTracking.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
        ModelMain._InsertUpdateData(MysqlCommandUpdateTracking)

    End Sub

    ''' <summary>
    ''' Attaches a PDF label by hand. The user picks a file, which is kept as base64, enters a
    ''' tracking number and picks a carrier. Three writes follow: the order header,
    ''' sale_order_tracking_number with the file, and shipping_label_info marked as created
    ''' manually. The forward-label grid is then refreshed. Every failure, including the carrier
    ''' checks, ends in the Catch message.
    ''' </summary>
    Private Sub Button1_Click_2(sender As Object, e As EventArgs) Handles TrackingLabelUploadButton.Click

        Try
            OpenFileDialog1.InitialDirectory _
                = [Environment].GetFolderPath(Environment.SpecialFolder.Personal)

            OpenFileDialog1.DefaultExt = ".pdf"

            OpenFileDialog1.Filter = "PDF Files (*.pdf)|*.pdf"

            OpenFileDialog1.FilterIndex = 0

            OpenFileDialog1.RestoreDirectory = True

            ' Cancelling the file dialog returns before anything is read or written. On OK, the
            ' chosen path is shown in PDFFilenameTxt.
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                PDFFilenameTxt.Text = OpenFileDialog1.FileName

            Else
                Return
            End If


            Dim trackingNumber As String
            Dim b64 As String
            ' The whole file is read into memory. Base64 text is about four thirds of the file
            ' size, so a 3 MB PDF becomes a string of roughly 4 MB.
            b64 = Convert.ToBase64String(File.ReadAllBytes(OpenFileDialog1.FileName))

            ' trackingNumber starts as Nothing, so the loop prompts at least once. Cancel yields
            ' an empty string, which ends the loop and is caught by the empty check below.
            While IsNothing(trackingNumber)
                trackingNumber = InputBox("Ingresar el numero de seguimiento (sin espacio ni guiones)",
                                          "Numero de Seguimiento")
            End While

            If String.IsNullOrEmpty(trackingNumber) Then
                Return
            End If

            ' The carrier is chosen in WarehouseCancelationList with EsCancelacion set to False.
            ' Its Cancel_Reason is then used as a carrier_id. Both a closed dialog and an OK with
            ' no selection throw the same message, which the Catch shows.
            Dim frmArc As New WarehouseCancelationList()
            frmArc.EsCancelacion = False
            frmArc.StartPosition = FormStartPosition.CenterScreen
            If frmArc.ShowDialog() = DialogResult.OK Then
                If String.IsNullOrEmpty(frmArc.Cancel_Reason) Then
                    Throw New Exception("No selecciono ninguna paquetera.")
                End If
            Else

                Throw New Exception("No selecciono ninguna paquetera.")

            End If

            ' Looks up the chosen carrier to get its name. If no carrier row matches, Rows(0)
            ' throws before any write.
            Dim forwardcarrier As New MerchantBLLWPF.Modelos.clsConexion()
            Dim tForwardCarrier As DataTable = forwardcarrier.TraeDataTable("SELECT * FROM carrier WHERE carrier_id=@carrier_id",
                                                                            New MySqlParameter() {New MySqlParameter("@carrier_id", frmArc.Cancel_Reason)},
                                                                            CommandType.Text)

            ' All six parameters are added once, and one command is reused for the three
            ' statements that follow. Each statement refers only to the parameters it needs.
            Dim MysqlCommandUpdateTracking As New MySqlConnector.MySqlCommand
            MysqlCommandUpdateTracking.Parameters.AddWithValue("@tracking_number", trackingNumber)
            MysqlCommandUpdateTracking.Parameters.AddWithValue("@carrier_id", frmArc.Cancel_Reason)
            MysqlCommandUpdateTracking.Parameters.AddWithValue("@carrier_name", tForwardCarrier.Rows(0)("carrier_name"))
            MysqlCommandUpdateTracking.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
            MysqlCommandUpdateTracking.Parameters.AddWithValue("@tracking_base64", b64)
            MysqlCommandUpdateTracking.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            MysqlCommandUpdateTracking.CommandText =
                "UPDATE sale_order_header SET tracking_number = @tracking_number, carrier_id=@carrier_id" &
                ", shipment_provider=@carrier_name WHERE sale_order_id = @sale_order_id"
            ' The three writes are separate calls and are not wrapped in a transaction here. If a
            ' later one fails, the earlier ones stay in place. The header update also sets
            ' carrier_id and shipment_provider to the chosen carrier.
            ModelMain._InsertUpdateData(MysqlCommandUpdateTracking)

            MysqlCommandUpdateTracking.CommandText =
                "INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64,date_created) " &
                "VALUES(@sale_order_id, @tracking_number, @tracking_base64, NOW());"
            ModelMain._InsertUpdateData(MysqlCommandUpdateTracking)

            ' The label info row records a fixed service type, a cost of '0' and shipment_type 1,
            ' along with the current user.
            MysqlCommandUpdateTracking.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) " &
                        "VALUES(@sale_order_id, @tracking_number, @carrier_name, 'Creada Manualmente Multiguia','0',1, @user_id, NOW());"

            ModelMain._InsertUpdateData(MysqlCommandUpdateTracking)

            RadMessageBox.Show("Se cargo correctamente documento.", "Proceso Terminado", MessageBoxButtons.OK,
                               RadMessageIcon.Info)
            ' The forward-label grid is reloaded only after all three writes succeed.
            _loadForwardLabels()

        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Answering No cancels the grid row's removal. On Yes, the matching shipping_label_info row is
    ''' deleted by order, tracking number and key. The code then finds which
    ''' sale_order_tracking_number row belongs to the removed grid row, by its position among rows
    ''' with the same tracking number, and deletes that row too.
    ''' </summary>
    Private Sub ForwardLabelsGridView_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles _
        ForwardLabelsGridView.UserDeletingRow

        Dim Dialogo1 As Integer
        Dialogo1 = RadMessageBox.Show("¿Desea eliminar esta linea?", "Aviso", MessageBoxButtons.YesNo,
                                      RadMessageIcon.Question)

        If Dialogo1 = DialogResult.No Then
            e.Cancel = True
            Exit Sub
        End If

        If Dialogo1 = DialogResult.Yes Then

            Dim MySqlCommand As New MySqlConnector.MySqlCommand
            Dim TrackingNumber As String
            TrackingNumber = e.Row.Cells("tracking_number").Value
            Dim key As Integer
            key = e.Row.Cells("key").Value
            Dim Sale_Order_ID As Integer

            ' The order id text is converted implicitly, so non-numeric text throws. An id of 0
            ' skips all database work, but the grid row is still removed because Cancel is not
            ' set.
            Sale_Order_ID = SaleOrderIdTxt.Text


            If Not Sale_Order_ID = 0 Then


                MySqlCommand.CommandText = "DELETE FROM shipping_label_info WHERE sale_order_id = @sale_order_id" &
                                           " AND tracking_number = @tracking_number and `key`= @key;"
                MySqlCommand.Parameters.AddWithValue("@sale_order_id", Sale_Order_ID)
                MySqlCommand.Parameters.AddWithValue("@tracking_number", TrackingNumber)
                MySqlCommand.Parameters.AddWithValue("@key", key)
                ModelMain._InsertUpdateData(MySqlCommand)

                Dim wdt_Tabla_Consulta As New DataTable
                Dim MySqlCommand4 As New MySqlConnector.MySqlCommand
                MySqlCommand4.CommandText =
                    "SELECT `key` FROM sale_order_tracking_number WHERE sale_order_id = @sale_order_id" &
                    " AND tracking_number = @tracking_number order by `key` desc;"
                MySqlCommand4.Parameters.AddWithValue("@sale_order_id", Sale_Order_ID)
                MySqlCommand4.Parameters.AddWithValue("@tracking_number", TrackingNumber)

                wdt_Tabla_Consulta = ModelMain._GetDataTable(MySqlCommand4)

                ' The deleted row's place among the listed labels of its tracking number, both
                ' lists newest first.
                Dim position As Integer = 0
                ' For example, if tracking number A is on grid rows 0 and 2 and row 2 is deleted,
                ' position becomes 1. That picks the second key in the query's descending list.
                For r As Integer = 0 To e.Row.Index - 1
                    If ForwardLabelsGridView.Rows(r).Cells("tracking_number").Value = TrackingNumber Then position = position + 1
                Next

                ' The loop amounts to taking Rows(position) when it exists. If position is past
                ' the last row, trackingKey stays Nothing.
                Dim trackingKey As Object = Nothing
                For i As Integer = 0 To wdt_Tabla_Consulta.Rows.Count - 1
                    If position = i Then
                        trackingKey = wdt_Tabla_Consulta.Rows(i)("key")
                        Exit For
                    End If

                Next

                ' The grid is reloaded between the two deletes. All values from e.Row were already
                ' read above, so they are not affected.
                _loadForwardLabels()

                ' Or evaluates both sides. IsDBNull(Nothing) is False, so a missing key is caught
                ' by IsNothing, and a null key by IsDBNull.
                If IsDBNull(trackingKey) Or IsNothing(trackingKey) Then
                    MsgBox("Esta no se encuentra o fue archivada.", MsgBoxStyle.Information, "aviso")
                    Exit Sub
                End If

                ' The command from the first delete is reused. The order id and tracking number
                ' parameters keep their values, and only @key is replaced with the key found in
                ' sale_order_tracking_number.
                MySqlCommand.CommandText = "DELETE FROM sale_order_tracking_number WHERE sale_order_id = @sale_order_id" &
                                           " And tracking_number = @tracking_number and `key`= @key;"
                MySqlCommand.Parameters("@key").Value = trackingKey
                ModelMain._InsertUpdateData(MySqlCommand)

            End If

        End If

    End Sub


End Class
