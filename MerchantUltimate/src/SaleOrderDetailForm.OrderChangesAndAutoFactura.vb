' Handles order-level edits on the sale order detail form: swapping a line's SKU, attaching a
' label PDF with its tracking number, saving the shipping address and package size, filling city
' and state from a postal code, resyncing tracking for one customer, opening related dialogs, and
' sending the order to AutoFactura. Each handler reads its inputs from the form's controls,
' chiefly SaleOrderIdTxt, and writes through ModelMain, ModelSales and ModelProduct, so the form
' must already hold an order before any button is used. Several handlers add history rows
' (sale_order_tracking, shipping_label_info, autofactura_request) after the main update. The
' AutoFactura handler reads its own earlier autofactura_request rows to decide whether a resend is
' allowed.
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos

Imports System.Text.RegularExpressions
Imports MySqlConnector
Imports System.IO
Imports System.IO.Ports
Imports BinaryKits.Zpl.Label
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Newtonsoft.Json
Imports System.Net
Imports System.Web

Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Replaces the product on one detail line, then records the change three ways: a
    ''' sale_order_tracking row with status id 13 and the current user, an order comment, and a
    ''' refresh of the warehouse delivery list if that window is visible. The new SKU is checked
    ''' with ModelProduct._ProductExtist first, so an unknown SKU writes nothing. On success the
    ''' form disposes itself.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnChangeSku.Click
        Dim SaleOrderIdAffected As Integer
        Dim SaleOrderDetailIdAffected As Integer
        Dim NewSKU As String
        Do
            NewSKU = InputBox("Ingresar el nuevo SKU", "Cambiar sku")
        Loop While IsNothing(NewSKU)

        ' The confirmation comes after the SKU prompt, so answering No discards the typed SKU
        ' without checking it.
        Dim Confirmation As DialogResult = RadMessageBox.Show($"¿Esta seguro que desea cambiar el sku de este pedido?", "Confirmar", MessageBoxButtons.YesNo)
        If Confirmation = DialogResult.No Then Exit Sub

        ' Both ids come from form labels and are converted implicitly to Integer, so a blank or
        ' non-numeric label throws here, before any write.
        SaleOrderIdAffected = SaleOrderIdTxt.Text
        SaleOrderDetailIdAffected = SaleOrderDetailIdLBL.Text

        If ModelProduct._ProductExtist(NewSKU) Then
            Dim mycommand As New MySqlCommand
            Dim CommentCommand As New MySqlCommand

            mycommand.CommandText = "UPDATE sale_order_detail SET product_id = @product_id WHERE sale_order_id = @sale_order_id AND sale_order_detail_id = @sale_order_detail_id"
            mycommand.Parameters.AddWithValue("@product_id", NewSKU)
            mycommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdAffected)
            mycommand.Parameters.AddWithValue("@sale_order_detail_id", SaleOrderDetailIdAffected)
            ModelMain._InsertUpdateData(mycommand)

            ' The tracking insert is issued only after the update call above returns, and it
            ' reuses the same order and detail ids.
            CommentCommand.CommandText = "INSERT INTO `sale_order_tracking` (`sale_order_id`, `sale_order_detail_id`, `sale_order_status_id`, `user_id`, `date_created`)  VALUES ( @sale_order_id, @sale_order_detail_id, 13, @user_id, NOW());"
            CommentCommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdAffected)
            CommentCommand.Parameters.AddWithValue("@sale_order_detail_id", SaleOrderDetailIdAffected)
            CommentCommand.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            ModelMain._InsertUpdateData(CommentCommand)
            If WarehouseDeliveryOrderList.Visible Then WarehouseDeliveryOrderList._SearchWarehouseDeliveryOrderList()

            MsgBox("El cambio se realizo correctamente", vbInformation, "Aviso")
            ' ProductIdTXT still shows the old SKU at this point, so the comment records old then
            ' new, e.g. "Cambio de Sku:A100 -> B200".
            ModelSales._addSaleOrderComments(SaleOrderIdAffected, $"Cambio de Sku:{ProductIdTXT.Text} -> {NewSKU}", 1)
            _loadComments()
            Me.Dispose()
        Else
            MsgBox($"Este SKU: {NewSKU} no existe o es incorrecto, favor de verificarlo", vbInformation, "Aviso")

        End If

    End Sub

    ''' <summary>
    ''' Attaches a label PDF to the order. The file is read whole and stored as Base64, the order
    ''' header gets the tracking number, and a shipping_label_info row with fixed carrier and
    ''' service text, zero cost and shipment_type 2 is added for the current user.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles AddPdfLblBtn.Click
        Dim Pdf_filename As String = ""
        OpenFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "Pdf Files|*.pdf"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Pdf_filename = OpenFileDialog1.FileName
            PDFFilenameTxt.Text = Pdf_filename
        Else
            Exit Sub
        End If

        ' FileShare.ReadWrite lets the PDF be opened even while another program has it open; the
        ' whole file is sized into one byte array, so it must fit in memory.
        Dim fs As New FileStream(Pdf_filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Dim b(fs.Length - 1) As Byte
        fs.Read(b, 0, fs.Length)
        fs.Close()
        Dim mystr As String
        ' Every 3 bytes become 4 Base64 characters, so a 30 KB PDF is stored as about 40 KB of
        ' text.
        mystr = Convert.ToBase64String(b)

        Dim trackingnumber As String
        ' A tracking number already on the form that is longer than 6 characters is reused;
        ' otherwise the user is asked. An empty answer ends the handler before any database write,
        ' although the PDF has already been read.
        If Not Len(TrackingNumberTxt.Text) > 6 Then
            Do
                trackingnumber = InputBox("Ingresar el numero de seguimiento (sin espacio ni guiones)", "Numero de Seguimiento")
            Loop While IsNothing(trackingnumber)
        Else
            trackingnumber = TrackingNumberTxt.Text
        End If

        If String.IsNullOrEmpty(trackingnumber) Then
            Exit Sub
        End If


        ' One command object serves all three statements; Parameters.Clear before each new
        ' CommandText keeps earlier parameters from carrying over.
        Dim mycommand As New MySqlCommand
        mycommand.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
        mycommand.Parameters.AddWithValue("@tracking_number", trackingnumber)
        mycommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
        ModelMain._InsertUpdateData(mycommand)

        mycommand.Parameters.Clear()
        mycommand.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_base64,date_created) VALUES(@sale_order_id, @tracking_base64,NOW());"
        mycommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
        mycommand.Parameters.AddWithValue("@tracking_base64", mystr)
        ModelMain._InsertUpdateData(mycommand)

        mycommand.Parameters.Clear()
        ' The carrier name, service text, cost '0' and shipment_type 2 are fixed literals, so
        ' every label added through this button gets the same values apart from order, tracking
        ' number and user.
        mycommand.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                        VALUES(@sale_order_id,@tracking_number,'Fedex','Creada Manualmente','0',2,@user_id, NOW());"
        mycommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
        mycommand.Parameters.AddWithValue("@tracking_number", trackingnumber)
        mycommand.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        ModelMain._InsertUpdateData(mycommand)



        MsgBox("Se cargo correctamente documento", vbInformation, "Proceso Terminado")
    End Sub

    ''' <summary>
    ''' The current order id is placed in the dialog's textbox before it is shown modally, so the
    ''' dialog opens on this order; the carrier and mediation buttons follow the same pattern.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles ChangeStatusChannelBtn.Click
        SaleOrderDetailChangeChannelStatus.SaleOrderIDTxt.Text = SaleOrderIdTxt.Text
        SaleOrderDetailChangeChannelStatus.ShowDialog()

    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles ChangeCarrierBtn.Click
        SaleOrderDetailChangeShipmentProvider.SaleOrderIDTxt.Text = SaleOrderIdTxt.Text
        SaleOrderDetailChangeShipmentProvider.ShowDialog()

    End Sub

    ''' <summary>
    ''' Saves the edited shipping address and package dimensions. The recipient must be longer than
    ''' 4 characters and the postal code longer than 3; otherwise focus moves to the failing box and
    ''' nothing is written. Three writes follow: the order header's shipping info, the product's
    ''' dimensions keyed by ProductIdTXT, and a log row holding both.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim ShippingRecipient As String = TxtShippingRecipient.Text
        Dim ShippingAddress1 As String = TxtShippingAddress1.Text
        Dim ShippingAddress2 As String = TxtShippingAddress2.Text
        Dim ShippingCity As String = TxtShippingCity.Text
        Dim ShippingState As String = TxtShippingState.Text
        Dim StateCode As String = StateCodeLBL.Text
        Dim ShippingNeighborhood As String = TxtShippingNeighborhood.Text
        Dim ShippingPostalcode As String = TxtShippingPostalcode.Text
        Dim ShippingPhone As String = TxtShippingPhone.Text
        Dim Comments As String = TxtComments.Text
        Dim MultiGuiaNum As Integer


        If Not Len(ShippingRecipient) > 4 Then
            MsgBox("Escriba el nombre del recipiente de este pedido")
            TxtShippingRecipient.Focus()
            Exit Sub
        End If
        If Not Len(ShippingPostalcode) > 3 Then
            MsgBox("Escriba el codigo postal correcto")
            TxtShippingPostalcode.Focus()
            Exit Sub
        End If

        '-----Verificando medidas del paquete
        Dim PackWeight As Decimal
        Dim PackHeight As Decimal
        Dim PackLenght As Decimal
        Dim PackWidth As Decimal

        ' Each dimension falls back to 0 when its text is not numeric, so "abc" or an empty box
        ' saves 0 rather than stopping the save, while "12.5" is stored as 12.5.
        If Not IsNumeric(WeightTXT.Text) Or IsNothing(WeightTXT.Text) Then
            PackWeight = 0
        Else
            PackWeight = WeightTXT.Text
        End If

        If Not IsNumeric(HeightTXT.Text) Or IsNothing(HeightTXT.Text) Then
            PackHeight = 0
        Else
            PackHeight = HeightTXT.Text
        End If

        If Not IsNumeric(LenghtTXT.Text) Or IsNothing(LenghtTXT.Text) Then
            PackLenght = 0
        Else
            PackLenght = LenghtTXT.Text
        End If

        If Not IsNumeric(WidthTXT.Text) Or IsNothing(WidthTXT.Text) Then
            PackWidth = 0
        Else
            PackWidth = WidthTXT.Text
        End If

        ' With the multi-label box checked, the count must be numeric or the handler stops before
        ' any write; unchecked, 0 is saved.
        If MultiguiaChkBox.Checked Then
            If Not IsNumeric(MultiGuiaTxt.Text) Or IsNothing(MultiGuiaTxt.Text) Then
                MultiGuiaNum = 0
                MsgBox("Ingrese la cantidad de guias que se anexaran", vbInformation, "Aviso")
                MultiGuiaTxt.Focus()
                Exit Sub
            Else
                MultiGuiaNum = MultiGuiaTxt.Text
            End If

        Else
            MultiGuiaNum = 0
        End If

        ModelSales._updSaleOrderHeaderShippingInfo(ShippingRecipient, ShippingAddress1, ShippingAddress2, ShippingCity, ShippingPostalcode, ShippingPhone, Comments, SaleOrderIdTxt.Text, ShippingState, ShippingNeighborhood, StateCode, MultiGuiaNum)
        ModelProduct._updProductDimension(PackWeight, PackHeight, PackLenght, PackWidth, ProductIdTXT.Text)

        ModelSales._insertPcgModificShippingInfo(ShippingRecipient, ShippingAddress1, ShippingAddress2, ShippingCity, ShippingPostalcode, ShippingPhone, SaleOrderIdTxt.Text, ShippingState, ShippingNeighborhood, StateCode, ProductIdTXT.Text, PackWeight, PackHeight, PackLenght, PackWidth)

        MsgBox("Informacion actualizada", vbInformation, "Aviso")

    End Sub

    ''' <summary>
    ''' Runs only when Enter is pressed in the postal code box. ModelFedex._getPostalCodeinfo
    ''' supplies the municipality and state for the code; when it returns no row the fields stay as
    ''' they were. The state name is then looked up for its state_2 value in m_statecode and shown
    ''' in StateCodeLBL, which the save button later stores.
    ''' </summary>
    Private Sub TxtShippingPostalcode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtShippingPostalcode.KeyPress
        Dim StateCodeStr As String
        Dim cmd As New MySqlCommand
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Try
                Dim postalcode As String = TxtShippingPostalcode.Text

                Dim model_row As DataRow = ModelFedex._getPostalCodeinfo(postalcode)

                If Not model_row Is Nothing Then


                    TxtShippingCity.Text = model_row("d_municipality")
                    TxtShippingState.Text = model_row("d_state")

                    cmd.CommandText = "SELECT state_2 FROM m_statecode WHERE state_name = @state_name limit 1"
                    cmd.Parameters.AddWithValue("@state_name", TxtShippingState.Text)
                    ' The lookup key is the state text just copied from the postal code row; limit
                    ' 1 keeps a single value if several rows share that name.
                    StateCodeStr = ModelMain._execScalar(cmd)

                    If IsDBNull(StateCodeStr) Then
                        StateCodeLBL.Text = ""
                    Else
                        StateCodeLBL.Text = StateCodeStr
                    End If
                End If


            Catch ex As Exception
                RadMessageBox.Show($"Ocurrio un error al consultar el codigo postal. Conserve la calma y no se desespere. {ex.Message}", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only customer id 27 gets past the first check; any other id gets a notice and nothing is
    ''' called. After confirmation, ModelMeli._Meli_getForceTrackingNumber runs for the order, then
    ''' a remote getOrder page is requested with the reference order number in the query string. The
    ''' success notice appears whenever neither call throws; a network error from DownloadString is
    ''' not caught here.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles SyncBtn.Click
        Dim WebC As New WebClient
        Dim Baseurl As String
        Dim OrderNumber As String
        Dim SaleOrderId As Integer
        Dim CustomerId As Integer
        SaleOrderId = SaleOrderIdTxt.Text
        OrderNumber = ReferenceOrderTxt.Text
        CustomerId = CustomerIdLBL.Text

        If CustomerId <> 27 Then
            MsgBox("Esta accion solo puede ser aplicada con Mercadolibre", vbInformation, "Aviso")
            Exit Sub
        End If

        Dim Response As DialogResult = RadMessageBox.Show($"¿Esta accion eliminará el No. de Guia actual y se reemplazará por el del MKP?", "Aviso", MessageBoxButtons.YesNo)
        If Response = DialogResult.No Then Exit Sub


        Dim Result As Object

        ModelMeli._Meli_getForceTrackingNumber(SaleOrderId)

        Baseurl = "https://orders.example/_dashboard/go/meli/getOrder.php?oid=" & OrderNumber
        Result = WebC.DownloadString(Baseurl)
        MsgBox("El proceso termino con exito", vbInformation, "Aviso")

    End Sub

    ''' <summary>
    ''' Hands the mediation dialog the order id, the reference order number and the reason text
    ''' before showing it modally.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles BtnMediaciones.Click
        SaleOrderDetailChangeMediationCS.SaleOrderIdLbl.Text = SaleOrderIdTxt.Text
        SaleOrderDetailChangeMediationCS.ReferenceOrderNumberLbl.Text = ReferenceOrderTxt.Text
        SaleOrderDetailChangeMediationCS.RealReasonTxt.Text = RealReasonSCTxt.Text
        SaleOrderDetailChangeMediationCS.ShowDialog()
    End Sub

    Private Sub DataGridView3_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView3.CellFormatting

    End Sub

    ''' <summary>
    ''' Sends the order to AutoFactura as one form-style request string and logs the attempt. The
    ''' first row of ModelUser.ds_userinfo sets permissions: sales_reinvoicing = 1 allows choosing
    ''' to add shipping and allows resending printed or already accepted orders, while 0 blocks
    ''' both. A failed check throws before anything is sent or logged.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles BtnAutofactura.Click

        Try


            Dim referencenumber As String = ReferenceOrderTxt.Text
            Dim ShippingAmountIncluded As Boolean = False

            Dim rw As DataRow = ModelUser.ds_userinfo.Tables(0).Rows(0)

            ' Only users allowed to re-invoice are asked about shipping; No leaves
            ' ShippingAmountIncluded False, and Cancel stops before any query.
            If rw("sales_reinvoicing") = 1 Then
                Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                    Case DialogResult.Yes
                        ShippingAmountIncluded = True
                    Case DialogResult.No
                    Case DialogResult.Cancel
                        Exit Sub
                End Select
            End If

            Dim mycommand As New MySqlCommand


            ' Reads the order's detail lines whose status id is in the listed set, each with the
            ' latest autofactura_request response (empty string when none) and the line's
            ' shipping_amount. Only the first returned row is used below, so one product line is
            ' sent.
            mycommand.CommandText = "SELECT
                	    `a`.`sale_order_id` AS `sale_order_id`,
                	    `a`.`reference_order_number` AS `reference_order_number`,
                	    `a`.`date_add` AS `date_add`,
                	    `a`.`shipping_status` AS `shipping_status`,
                	    `a`.`sale_order_detail_status_name` AS `sale_order_detail_status_name`,
                	    `a`.`product_id` AS `product_id`,
                	    `a`.`product_name` AS `description`,
                	    `a`.`category_id` AS `category_id`,
                	    a.sale_unit_price_tax_inc,
                    a.quantity,a.customer_id,
                	    IFNULL((SELECT response_str from autofactura_request where sale_order_id=a.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str, (SELECT shipping_amount FROM sale_order_detail WHERE sale_order_detail_id=a.sale_order_detail_id) AS shipping_amount,
    a.sale_order_detail_status_id FROM `v_getSaleOrderDetailList2` `a` WHERE a.sale_order_detail_status_id IN (2, 6, 7, 10, 11, 12, 8)
                		        AND a.sale_order_id = @sale_order_id"
            mycommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
            Dim myOrderList As DataTable = ModelMain._GetDataTable(mycommand)
            ' An order with no line in those statuses has no row 0; the exception this raises is
            ' caught and shown in the error box.
            Dim myOrderList_row As DataRow = myOrderList.Rows(0)


            ' Printed lines are refused for users whose sales_reinvoicing is 0; lines in the other
            ' statuses pass this check.
            If Integer.Parse(myOrderList_row("sale_order_detail_status_id").ToString) = SaleOrderDetailStatus.Printed Then
                If rw("sales_reinvoicing") = 0 Then
                    Throw New Exception($"El estatus de esta factura es Impresa. Usted no tiene permiso para enviarla.")
                End If
            End If

            Dim SaleOrderId As String = myOrderList_row("sale_order_id").ToString
            Dim Nombre As String
            referencenumber = myOrderList_row("reference_order_number").ToString
            Dim Fecha As String
            Dim CustomerID As String = myOrderList_row("customer_id").ToString
            ' The tax-inclusive unit price is divided by 1.16 to get the pre-tax price: 116.00
            ' becomes 100.00, and 99.00 becomes about 85.34.
            Dim PrecioSinIva As Double = (Single.Parse(myOrderList_row("sale_unit_price_tax_inc").ToString) / 1.16)
            Dim Cantidad As Integer = Integer.Parse(myOrderList_row("quantity").ToString)
            Dim ItemCode As String = (myOrderList_row("category_id").ToString)

            ' Fecha holds the sale order id, so the ref built below is the reference number and
            ' order id joined by an underscore, e.g. "ABC123_5001".
            Fecha = SaleOrderId
            ' Each item field is a key=value pair named items[index][field]; the product line is
            ' index 0 and sends the category_id as its stock_id. Only the description and the ref
            ' are URL-escaped.
            Nombre = "items[0][stock_id]=" & ItemCode
            Dim Descripcion = "items[0][description]=" & Uri.EscapeDataString(referencenumber & "_" & SaleOrderId & "_" & myOrderList_row("description").ToString)
            Dim Precio = "items[0][price]=" & PrecioSinIva
            Dim Descuento = "items[0][discount]=0"
            Dim Qty = "items[0][qty]=" & Cantidad
            Dim Request1 As String

            Dim strResponse As String = myOrderList_row("invoice_response_str").ToString
            Dim EnvioCosto As Single
            ' A blank shipping_amount counts as 0, which also keeps the shipping item out of the
            ' request.
            If myOrderList_row("shipping_amount").ToString.Trim.Length = 0 Then
                EnvioCosto = 0
            Else
                EnvioCosto = Single.Parse(myOrderList_row("shipping_amount").ToString)
            End If
            ' Any earlier response holding the word "OK", in any case, counts as already sent.
            ' Only users with sales_reinvoicing = 1 may send the order again.
            If Regex.IsMatch(strResponse, "\bOK\b", RegexOptions.IgnoreCase) Then
                If rw("sales_reinvoicing") = 0 Then
                    Throw New Exception($"Pedido enviado anteriormente a AutoFactura.")
                End If
            End If

            ' The shipping item at index 1 is added only when all three conditions hold: customer
            ' id 27, the user chose Yes, and an amount above 0. Its price is also divided by 1.16,
            ' so a shipping amount of 58 is sent as 50.
            If CustomerID = 27 And ShippingAmountIncluded = True And EnvioCosto > 0 Then

                Dim Shippingitem0 = "items[1][stock_id]=78102205"
                Dim Shippingitem1 = "items[1][description]=envio"
                Dim Shippingitem2 = "items[1][price]=" & (Single.Parse(myOrderList_row("shipping_amount")) / 1.16)
                Dim ShippingItem3 = "items[1][discount]=0"
                Dim ShippingItem4 = "items[1][qty]=1"
                Request1 = Nombre & "&" & Descripcion & "&" & Precio & "&" & Descuento & "&" & Qty & "&" & Shippingitem0 & "&" & Shippingitem1 & "&" & Shippingitem2 & "&" & ShippingItem3 & "&" & ShippingItem4 & "&"
                Dim Head As String = "ref=" & Uri.EscapeDataString(referencenumber & "_" & Fecha)
                ' Every part is joined with a trailing "&", and Substring drops that last one
                ' before "ref=..." is put in front, giving e.g.
                ' "ref=ABC123_5001&items[0][stock_id]=...&items[0][qty]=1".
                Request1 = Request1.Substring(0, Request1.Length - 1)
                Request1 = Head & "&" & Request1
            Else
                Request1 = Nombre & "&" & Descripcion & "&" & Precio & "&" & Descuento & "&" & Qty & "&"

                Dim Head As String = "ref=" & Uri.EscapeDataString(referencenumber & "_" & Fecha)
                Request1 = Request1.Substring(0, Request1.Length - 1)
                Request1 = Head & "&" & Request1
            End If

            Dim AutoFactura As New clsAutoFactura
            ' clsAutoFactura.Enviar receives the whole request string and returns a
            ' RespuestaAutoFactura whose msg decides which branch below runs.
            Dim Result As RespuestaAutoFactura = AutoFactura.Enviar(Request1)


            ' Success means Result.msg holds the word "OK" (not two letters inside a word, as in
            ' "token"). Both outcomes log the full request: response_id '0' with an "ERROR: "
            ' prefix, or '1' with an "OK: " prefix.
            If Not Regex.IsMatch(Result.msg, "\bOK\b", RegexOptions.IgnoreCase) Then
                mycommand.Parameters.Clear()
                mycommand.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                mycommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
                mycommand.Parameters.AddWithValue("@reference_order_number", referencenumber)
                mycommand.Parameters.AddWithValue("@request_str", Request1)
                mycommand.Parameters.AddWithValue("@response_str", "ERROR: " & Result.msg)
                ModelMain._InsertUpdateData(mycommand)
                RadMessageBox.Show($"Ocurrio un error al enviar este pedido: {Result.msg}", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
            Else
                mycommand.Parameters.Clear()
                mycommand.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                mycommand.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
                mycommand.Parameters.AddWithValue("@reference_order_number", referencenumber)
                mycommand.Parameters.AddWithValue("@request_str", Request1)
                mycommand.Parameters.AddWithValue("@response_str", "OK: " & Result.msg)
                ModelMain._InsertUpdateData(mycommand)

                RadMessageBox.Show($"El pedido esta listo para ser facturado.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)

            End If
            ' _loadInvoice runs after both outcomes, with the customer id read from the order row
            ' rather than from the form.
            _loadInvoice(CustomerID)

        Catch ex As Exception
            ' Permission refusals, parse failures and any error from sending or logging all end
            ' here and are shown in one error box.
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try


        Exit Sub

    End Sub
End Class
