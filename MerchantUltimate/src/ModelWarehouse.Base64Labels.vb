' Gets shipping labels for sale orders from several carrier or marketplace client objects and
' returns them as Base64 strings, with "0" as the shared failure value. Most paths write the label
' to a PDF named after the sale order in a fixed export folder. They then re-encode that file's
' contents, and two of them insert the result into sale_order_tracking_number through
' _InsertUpdateData. Results shorter than 200 characters count as corrupt, and the order id is
' added as an error row to the WarehouseDeliveryOrderListLog grid. Each method uses its own
' MySqlCommand objects, and parameters are cleared before every statement.
Imports System.IO
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector

Partial Module ModelWarehouse

    ''' <summary>
    ''' Returns the label as Base64, or "0" on any failure, with nothing logged to the grid. A label
    ''' already stored for the order takes priority over a new one.
    ''' </summary>
    Public Function _downloadB64_CSLabel(sale_order_id As String, reference_order_number As String, product_id As Integer, seller_sku As String, quantity As Integer, carrier_name As String, customer_id As Integer)
        ' One command object is reused for all three statements, and clearing the parameters
        ' before each one makes it bind only its own values.
        Dim myCmd As New MySqlCommand

        Try
            Dim _Folder As String = "C:\MerchantExport\guias"
            ' The file is named after sale_order_id, so a later call for the same order overwrites
            ' the earlier PDF in the folder.
            Dim fileName As String = sale_order_id & ".pdf"
            Dim Base64String As String
            Dim Guia_Claro_y As New mdlClaro
            Dim tracking_number As String
            Dim response As String
            Dim response_database As String

            ' The header's tracking number is looked up first because GetLabel takes it and the
            ' insert below stores it. The IN list holds a single parameter, so it matches just
            ' this order.
            myCmd.CommandText = "SELECT tracking_number FROM sale_order_header WHERE sale_order_id IN(@sale_order_id);"
            myCmd.Parameters.Clear()
            myCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            tracking_number = _execScalar(myCmd)

            myCmd.CommandText = "SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id =@sale_order_id;"
            myCmd.Parameters.Clear()
            myCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            response_database = _execScalar(myCmd)
            ' A stored label that is neither empty nor "0" is returned as is, without asking for a
            ' new one. Nothing is then written to disk or inserted, so each order keeps its first
            ' stored label.
            If Not String.IsNullOrEmpty(response_database) And response_database <> "0" Then
                Return response_database
            End If

            ' This is reached only when no usable stored label exists. A Nothing response ends the
            ' call with "0". A response that is not valid Base64 makes FromBase64String throw, and
            ' the catch below turns that into "0" as well.
            response = Guia_Claro_y.GetLabel(reference_order_number, customer_id, sale_order_id, carrier_name, tracking_number)
            If response Is Nothing Then Return "0"
            If response IsNot Nothing Then
                ' The PDF copy is written and then read back, so the stored and returned Base64 is
                ' exactly what is on disk. The folder is created here if it is missing.
                If Not Directory.Exists(_Folder) Then
                    Directory.CreateDirectory(_Folder)
                End If
                File.WriteAllBytes(Path.Combine(_Folder, fileName), Convert.FromBase64String(response))
                Threading.Thread.Sleep(500)
                Base64String = Convert.ToBase64String(File.ReadAllBytes(Path.Combine(_Folder, fileName)))
                myCmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id,@tracking_number,@tracking_base64,NOW());"
                myCmd.Parameters.Clear()
                myCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                ' If stores an empty string when the header lookup gave Nothing.
                myCmd.Parameters.AddWithValue("@tracking_number", If(tracking_number, ""))
                myCmd.Parameters.AddWithValue("@tracking_base64", Base64String)
                _InsertUpdateData(myCmd)
                Return Base64String
            End If
        Catch ex As Exception
            ' Any exception here, whether from the queries, the client call, the file work or the
            ' insert, ends the call with "0". No comment row or grid entry is added.
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Asks mdlShopee to create the shipment and then fetch its label. It passes the label and
    ''' order details through clsPDF.Base64Converter and saves the result as the order's PDF. It
    ''' never checks for a stored label, so each successful pass inserts another
    ''' sale_order_tracking_number row. A failure is reported three ways: a "0" result, a type 14
    ''' comment row and a grid row. No return type is declared, so callers receive an Object.
    ''' </summary>
    Public Function _downloadB64_shopee(reference_order_number As String, tracking_number As String, sale_order_id As String, carrier_name As String, product_id As Integer, seller_sku As String, quantity As Integer, customer_id As Integer)
        Dim myCmd As New MySqlCommand
        ' A separate command is kept for comment inserts, so the outer catch can still use it
        ' after the tracking insert has bound its parameters.
        Dim myCmdComment As New MySqlCommand
        Try
            Dim _Folder As String = "C:\MerchantExport\guias"
            Dim fileName As String = sale_order_id & ".pdf"
            Dim Guia_Shopee As New mdlShopee
            Dim tracking_number_ship As String
            tracking_number_ship = Guia_Shopee.CreateShipping(reference_order_number, tracking_number)
            Dim response As String = Guia_Shopee.GetLabel(reference_order_number, tracking_number, sale_order_id)
            Dim readPDF As New clsPDF
            response = readPDF.Base64Converter(response, sale_order_id, product_id, seller_sku, quantity, carrier_name, customer_id, reference_order_number)
            If Not Directory.Exists(_Folder) Then
                Directory.CreateDirectory(_Folder)
            End If
            File.WriteAllBytes(Path.Combine(_Folder, fileName), Convert.FromBase64String(response))
            Threading.Thread.Sleep(250)
            Dim Base64CodeString As String
            ' Reading the file back and both inserts share this inner Try. If any of them throws,
            ' the result becomes "0" and goes to the length check below, even when the tracking
            ' row was already written.
            Try
                Base64CodeString = Convert.ToBase64String(File.ReadAllBytes(Path.Combine(_Folder, fileName)))
                myCmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created) VALUES(@sale_order_id,@tracking_number,@tracking_base64,NOW());"
                myCmd.Parameters.Clear()
                myCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                myCmd.Parameters.AddWithValue("@tracking_number", If(tracking_number, ""))
                myCmd.Parameters.AddWithValue("@tracking_base64", Base64CodeString)
                _InsertUpdateData(myCmd)
                myCmdComment.CommandText = "INSERT INTO sale_order_comments (sale_order_id, comment_type_id, comments, user_id,date_created) VALUES (@sale_order_id,14,'Asignado',@user_id,NOW());"
                myCmdComment.Parameters.Clear()
                myCmdComment.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                ' The user id is the text of UserID_lbl on MDIParent1 at the moment of the call.
                myCmdComment.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                _InsertUpdateData(myCmdComment)

            Catch ex As Exception
                Base64CodeString = "0"
            End Try


            ' 200 characters is the floor for a usable label. For example, the "0" set by the
            ' inner catch has length 1, so it is logged as "Base64 corrupto" rather than returned.
            ' Len of Nothing is 0, so a missing value is caught here as well.
            If Len(Base64CodeString) < 200 Then
                Dim product_info() As String = {sale_order_id, "ERROR", "Base64 corrupto"}
                myCmdComment.CommandText = "INSERT INTO sale_order_comments (sale_order_id, comment_type_id, comments, user_id,date_created) VALUES (@sale_order_id,14,'Base64 corrupto',@user_id,NOW());"
                myCmdComment.Parameters.Clear()
                myCmdComment.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                myCmdComment.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                _InsertUpdateData(myCmdComment)
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
                Return "0"
            End If
            Return Base64CodeString
        Catch ex As Exception
            ' Errors from CreateShipping, GetLabel, the converter, decoding or the folder and file
            ' write end up here. They are recorded with a message that names an API error.
            Dim product_info() As String = {sale_order_id, "ERROR", "Base64 corrupto, error de API"}
            myCmdComment.CommandText = "INSERT INTO sale_order_comments (sale_order_id, comment_type_id, comments, user_id,date_created) VALUES (@sale_order_id,14,'Base64 corrupto, error de API',@user_id,NOW());"
            myCmdComment.Parameters.Clear()
            myCmdComment.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            myCmdComment.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(myCmdComment)
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Gets the label from mdlLiverpool and saves it as the order's PDF. Unless carrier_name equals
    ''' the compared name (ignoring case under the current culture), the label first passes through
    ''' LeeCodigoBarrasDePDF and Base64Converter. Nothing is written to the database, and failures
    ''' appear only as a grid row and a "0" result. The parameters have no declared types, so they
    ''' are Object.
    ''' </summary>
    Public Function _downloadB64_LPLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name) As String
        Dim _Folder As String = "C:\MerchantExport\guias"
        Dim fileName As String = sale_order_id & ".pdf"
        Dim Base64String As String
        Dim Base64CodeString As String

        If Not Directory.Exists(_Folder) Then
            Directory.CreateDirectory(_Folder)
        End If
        Try
            Dim myObj_LP_next_mile As New mdlLiverpool
            Base64String = myObj_LP_next_mile.GetLabel(reference_order_number, sale_order_id, carrier_name)
            System.Threading.Thread.Sleep(250)
            Dim myObj_PDF As New clsPDF
            ' When the carrier name matches, the client's label is decoded and saved without
            ' either clsPDF step.
            If String.Compare(carrier_name, "ESTAFETA", StringComparison.CurrentCultureIgnoreCase) <> 0 Then
                Dim myObj_LP_BARCODE As New clsPDF
                Base64String = myObj_LP_BARCODE.LeeCodigoBarrasDePDF(Base64String, sale_order_id, MDIParent1.UserID_lbl.Text)
                ' The literal 100 goes where _downloadB64_shopee passes customer_id.
                Base64String = myObj_PDF.Base64Converter(Base64String, sale_order_id, product_id, seller_sku, quantity, carrier_name, 100, reference_order_number)
            End If
            File.WriteAllBytes(Path.Combine(_Folder, fileName), Convert.FromBase64String(Base64String))
            Threading.Thread.Sleep(250)

            Try
                ' Reading the file back can fail on its own. That sets "0", which the length check
                ' then reports as "Base64 corrupto" instead of an API error.
                Base64CodeString = Convert.ToBase64String(File.ReadAllBytes(Path.Combine(_Folder, fileName)))
            Catch ex As Exception
                Base64CodeString = "0"
            End Try
            If Len(Base64CodeString) < 200 Then
                Dim product_info() As String = {sale_order_id, "ERROR", "Base64 corrupto"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
                Return "0"
            End If
            Return Base64CodeString
        Catch ex As Exception
            Dim product_info() As String = {sale_order_id, "ERROR", "Base64 corrupto, error de API"}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' IsPDF is ByRef and is handed to GetLabelZPLNew, then read to choose the branch. Only the PDF
    ''' branch for a non-matching carrier writes a file. Output from Base64ConverterZPL is returned
    ''' without touching disk, so the length check applies to the converter result itself.
    ''' </summary>
    Public Function _downloadB64_LPLabel_BETAZPL(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name, ByRef IsPDF) As String
        Dim _Folder As String = "C:\MerchantExport\guias"
        Dim fileName As String = sale_order_id & ".pdf"
        Dim Base64String As String

        If Not Directory.Exists(_Folder) Then
            Directory.CreateDirectory(_Folder)
        End If
        Try
            Dim myObj_LP_next_mile As New mdlLiverpool
            Base64String = myObj_LP_next_mile.GetLabelZPLNew(reference_order_number, sale_order_id, carrier_name, IsPDF)
            System.Threading.Thread.Sleep(250)
            Dim myObj_PDF As New clsPDF
            If String.Compare(carrier_name, "ESTAFETA", StringComparison.CurrentCultureIgnoreCase) <> 0 Then
                ' The value tested is IsPDF as it stands after GetLabelZPLNew. For the matching
                ' carrier, the ZPL converter runs whatever IsPDF holds.
                If IsPDF Then
                    Dim myObj_LP_BARCODE As New clsPDF
                    Base64String = myObj_LP_BARCODE.LeeCodigoBarrasDePDF(Base64String, sale_order_id, MDIParent1.UserID_lbl.Text)
                    Base64String = myObj_PDF.Base64Converter(Base64String, sale_order_id, product_id, seller_sku, quantity, carrier_name, 100, reference_order_number)
                    File.WriteAllBytes(Path.Combine(_Folder, fileName), Convert.FromBase64String(Base64String))
                Else
                    Base64String = myObj_PDF.Base64ConverterZPL(Base64String, sale_order_id, product_id, seller_sku, quantity, carrier_name, 100, reference_order_number)
                End If
            Else
                Base64String = myObj_PDF.Base64ConverterZPL(Base64String, sale_order_id, product_id, seller_sku, quantity, carrier_name, 100, reference_order_number)
            End If

            Threading.Thread.Sleep(250)
            ' The same 200-character floor as above applies. A converter result of "0" or Nothing
            ' (length 1 or 0) is therefore logged and replaced by "0".
            If Len(Base64String) < 200 Then
                Dim product_info() As String = {sale_order_id, "ERROR", "Base64 corrupto"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
                Return "0"
            End If
            Return Base64String
        Catch ex As Exception
            Dim product_info() As String = {sale_order_id, "ERROR", "Base64 corrupto, error de API"}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Delegates the whole label to _CreateLabelBigTicket, passing an empty second argument, a
    ''' fixed account string and 0. warehouse_id and tracking_number are taken ByRef and passed
    ''' straight through. Failures are logged to the grid only.
    ''' </summary>
    Public Function _CreaGuiaBigticket(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name, ByRef IsPDF, ByRef warehouse_id, ByRef tracking_number, fecha_reception) As String
        Dim _Folder As String = "C:\MerchantExport\guias"
        Dim Base64String As String

        If Not Directory.Exists(_Folder) Then
            Directory.CreateDirectory(_Folder)
        End If
        Try
            Base64String = _CreateLabelBigTicket(sale_order_id, "", carrier_name, "Bigticket_Lormelix", 0, warehouse_id, reference_order_number, tracking_number, product_id, fecha_reception)

            ' The grid messages speak of ZPL because whatever _CreateLabelBigTicket returns is
            ' checked and returned unchanged, with no file or database step.
            If Len(Base64String) < 200 Then
                Dim product_info() As String = {sale_order_id, "ERROR", "ZPL corrupto"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
                Return "0"
            End If
            Return Base64String
        Catch ex As Exception
            Dim product_info() As String = {sale_order_id, "ERROR", "ZPL corrupto, error de Codigo ZPL livepool BigTicket"}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(product_info)
            Return "0"
        End Try

    End Function
End Module
