' Lets the user choose a source and a destination location, import a CSV of items into a grid, and
' save a shipping plan. The save writes a header row that holds the CSV as base64, then one detail
' row per grid line, keyed by the header's new id. It can then move stock item by item, after
' checking what the source holds and whether a movement is already recorded, and sets each detail
' row's in_stock flag. The CSV import must run before the save, because the save reads the file
' path from CSVFileNameLbl and the items from DataGridView1. The form also has a function that
' posts the grid items as a JSON order to a web service, logs the request and response, and writes
' failures into WarehouseDeliveryOrderListLog's grid.
Imports System.IO
Imports System.Net
Imports MySqlConnector
Imports MerchantBLLWinForm
Imports System.Runtime.Serialization.Json


Public Class WarehouseShippingPlanForm
    ''' <summary>
    ''' Fills both location combos from fixed lists of location ids; setting SelectedIndex to 0
    ''' expects each query to return at least one row.
    ''' </summary>
    Private Sub WarehouseShippingPlanForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        Dim dataSetD As DataSet
        Dim dataSetS As DataSet
        Dim dbCommand As New MySqlCommand
        Dim dbCommandS As New MySqlCommand

        '/////////Lista de destinos///////
        dbCommand.CommandText = "SELECT location_id, CONCAT(reference,'/',location_name) as reference FROM mu_v_locationinfo WHERE location_id IN (8,9,7,6,414,415);"
        ' location_id is the ValueMember, so Button1 gets this id from SelectedValue as
        ' DestinationID.
        dataSetD = _GetDataSet(dbCommand, "ds_destination_list")
        With DestinationListCB
            .DataSource = dataSetD.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "location_id"
            .SelectedIndex = 0
        End With

        '/////////Lista de Origen///////
        dbCommandS.CommandText = "SELECT location_id,CONCAT(reference,'/',location_name)  as reference FROM mu_v_locationinfo WHERE location_id IN (398,4,430)"
        ' The id picked here is used twice: as the header's source and as the origin for the stock
        ' check and transfer.
        dataSetS = _GetDataSet(dbCommandS, "ds_source_list")
        With SourceListCB
            .DataSource = dataSetS.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "location_id"
            .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' Clears the grid and asks for a CSV, then keeps the chosen path in CSVFileNameLbl, where the
    ''' save reads it again. The first line is skipped as a header. Each later line gives SKU,
    ''' article id, description and quantity in that order. The first SKU that _ProductExtist
    ''' rejects stops the import, and the rows added before it stay in the grid.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        DataGridView1.Rows.Clear()
        Dim delimiter As String = ","
        Dim filename As String = ""
        OpenFileDialog1.InitialDirectory =
            Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "CSV files (*.csv)|*.CSV"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            filename = OpenFileDialog1.FileName

            CSVFileNameLbl.Text = filename
        Else
            Exit Sub
        End If

        Using sr As New StreamReader(filename)
        Dim currentRow As String = ""

        If File.Exists(filename) Then
            Dim currentRowFields As String()
            Dim counter = 1

            While Not sr.Peek = -1

                currentRow = sr.ReadLine()

                ' Fields are split on every comma with no quote handling, so a description that
                ' contains a comma moves the quantity into a different field.
                currentRowFields = Split(currentRow, delimiter)
                ' counter is 1 only for the first line, the header, which adds no row.
                If counter = 1 Then
                Else
                    ' Assigning trimmed text to an Integer converts it implicitly, so non-numeric
                    ' SKU or quantity text throws instead of being skipped.
                    Dim SKU As Integer = currentRowFields(0).Trim
                    Dim ID_Articulo As String = currentRowFields(1).Trim
                    Dim Description As String = currentRowFields(2).Trim
                    Dim ItemQuantity As Integer = currentRowFields(3).Trim


                    If _ProductExtist(SKU) Then
                        ' The save reads cells by the names product_id, product_external_reference
                        ' and quantity, so positions 0, 1 and 3 here must match the grid columns
                        ' with those names. For example, the line "123, A-1, Widget, 5" becomes
                        ' the row {123, A-1, Widget, 5}.
                        Dim row As String() = New String() {SKU, ID_Articulo, Description, ItemQuantity}
                        DataGridView1.Rows.Add(row)
                    Else
                        MsgBox("Alto ahi!!!! El item: " & ID_Articulo & " no existe o esta mal escrito", MsgBoxStyle.Critical)
                        ' Leaving here skips the count update below, so GroupBox2 keeps its
                        ' earlier text.
                        Exit Sub
                    End If

                End If
                counter += 1

            End While
        End If
        End Using

        GroupBox2.Text = "Items: " & DataGridView1.RowCount

    End Sub

    ''' <summary>
    ''' Checks the form's input, inserts the plan header, inserts a detail row per grid line using
    ''' the header id, then offers to apply the stock transfer and closes the form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim newdate As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        Dim newtime As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        Dim newdateload As DateTime = Convert.ToDateTime(DateTimePicker3.Text)
        ' The appointment joins the day from DateTimePicker1 with the time from DateTimePicker2 as
        ' "yyyy-MM-dd HH:mm:ss"; DateTimePicker3 gives only the load day.
        Dim datevalue As String = String.Format("{0:yyyy-MM-dd}", newdate)
        Dim hourvalue As String = String.Format("{0:HH:mm:ss}", newtime)
        Dim dateloadvalue As String = String.Format("{0:yyyy-MM-dd}", newdateload)
        Dim newdatetime = datevalue & " " & hourvalue
        Dim fileName = CSVFileNameLbl.Text
        Dim DestinationID As Integer
        Dim SourceID As Integer
        Dim ShipmentID As String
        Dim WorkFlowID As String = WorkflowIDTxt.Text
        Dim Comments As String
        Dim TransportName As String
        Dim FinalDestination As String
        DestinationID = DestinationListCB.SelectedValue
        SourceID = SourceListCB.SelectedValue
        ShipmentID = ShipmentIDTxt.Text
        Comments = CommentsTxt.Text
        ' These two lists start with no selection, so the save stops with a message unless the
        ' line and final site are picked first.
        If TransportNameCB.SelectedItem Is Nothing OrElse DestinationFListCB.SelectedItem Is Nothing Then
            MsgBox("Seleccione la linea de transporte y el destino final", MsgBoxStyle.Critical)
            Exit Sub
        End If
        TransportName = TransportNameCB.SelectedItem.ToString
        FinalDestination = DestinationFListCB.SelectedItem.ToString


        ' The shipment id needs at least 4 characters; an empty box gives Len 0 and stops the
        ' save.
        If Len(ShipmentID) < 4 Then
            MsgBox("Escriba el ID de Envio de la plataforma", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' An empty label or a file deleted since the import fails this check.
        If Not File.Exists(fileName) Then
            MsgBox("Importe el archivo CSV antes de guardar", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' The whole imported file is stored, so the plan keeps the CSV exactly as loaded; n bytes
        ' become 4*ceil(n/3) characters, e.g. 100 bytes give 136.
        Dim byteArray As Byte() = File.ReadAllBytes(fileName)
        Dim base64 As String = Convert.ToBase64String(byteArray)

        Dim sh_plan_header As New MySqlCommand
        Dim sh_plan_detail As New MySqlCommand

        ' The status is fixed at 1 and date_created comes from the database clock. Only the
        ' trailing SELECT LAST_INSERT_ID returns a result set, so the new header id becomes the
        ' command's scalar result.
        sh_plan_header.CommandText = "INSERT INTO shipping_plan_header (
                                source_location_id,
                                destination_location_id,
                                date_appointment,
                                date_load,
                                date_created,
                                user_id,
                                shipment_id,
                                comments,
                                transport_name,
                                destination_final,
                                base64_csv,
                                shipping_plan_status_id,
                                workflow_id
                            ) VALUES (
                                @source_location_id,
                                @destination_location_id,
                                @date_appointment,
                                @date_load,
                                NOW(),
                                @user_id,
                                @shipment_id,
                                @comments,
                                @transport_name,
                                @destination_final,
                                @base64_csv,
                                '1',
                                @workflow_id
                            );SELECT LAST_INSERT_ID();"
        sh_plan_header.Parameters.AddWithValue("@source_location_id", SourceID)
        sh_plan_header.Parameters.AddWithValue("@destination_location_id", DestinationID)
        sh_plan_header.Parameters.AddWithValue("@date_appointment", newdatetime)
        sh_plan_header.Parameters.AddWithValue("@date_load", dateloadvalue)
        ' The user id is read from a label on the main MDI form.
        sh_plan_header.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        sh_plan_header.Parameters.AddWithValue("@shipment_id", ShipmentID)
        sh_plan_header.Parameters.AddWithValue("@comments", Comments)
        sh_plan_header.Parameters.AddWithValue("@transport_name", TransportName)
        sh_plan_header.Parameters.AddWithValue("@destination_final", FinalDestination)
        sh_plan_header.Parameters.AddWithValue("@base64_csv", base64)
        sh_plan_header.Parameters.AddWithValue("@workflow_id", WorkFlowID)

        Dim result As Integer
        result = _execScalar(sh_plan_header)

        ' A nonzero id converts to True, so detail rows are written only when the header insert
        ' returned an id.
        If result Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                Dim product_id As Integer = DataGridView1.Rows(i).Cells("product_id").Value
                Dim seller_sku As String = DataGridView1.Rows(i).Cells("product_external_reference").Value
                Dim quantity As Integer = DataGridView1.Rows(i).Cells("quantity").Value

                '/////////Transferencia de Items///////
                sh_plan_detail.Parameters.Clear()
                ' quantity_received and quantity_incase start at 0 for every new detail row.
                sh_plan_detail.CommandText =
                "INSERT INTO shipping_plan_detail (
                                        shipping_plan_id,
                                        product_id,
                                        quantity_shipped,
                                        quantity_received,
                                        date_created,
                                        quantity_incase,
                                        product_external_reference
                                    ) VALUES (
                                        @shipping_plan_id, -- Reemplaza con el ID adecuado del plan de envío
                                        @product_id, -- Reemplaza con el ID adecuado del producto
                                        @quantity_shipped, -- Reemplaza con la cantidad enviada
                                        0, -- Reemplaza con la cantidad recibida
                                        NOW(), -- Fecha y hora actuales
                                       0, -- Reemplaza con la cantidad por caja
                                        @product_external_reference -- Reemplaza con la referencia externa del producto
                                    );"
                sh_plan_detail.Parameters.AddWithValue("@shipping_plan_id", result)
                sh_plan_detail.Parameters.AddWithValue("@product_id", product_id)
                sh_plan_detail.Parameters.AddWithValue("@quantity_shipped", quantity)
                sh_plan_detail.Parameters.AddWithValue("@product_external_reference", seller_sku)
                _InsertUpdateData(sh_plan_detail)

            Next
            MsgBox("Se creo correctamente el plan de envio (" & result & "): " & ShipmentID, MsgBoxStyle.OkOnly)
        End If

        ' For each row, when the source holds enough, a movement is made only if none with the
        ' same reference text exists yet, and the row is then flagged in_stock = 1. A shortage
        ' flags the row 0, shows a message, and moves on to the next item.
        Dim update_in_stock As New MySqlCommand
        If MsgBox("Desea aplicar la transferencia?", vbYesNo) = vbYes Then

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                Dim product_id As Integer = DataGridView1.Rows(i).Cells("product_id").Value
                Dim quantity As Integer = DataGridView1.Rows(i).Cells("quantity").Value

                If _inStock(product_id, SourceID, quantity) Then


                    Dim hasmove As Boolean
                    ' _HasStocMove matches the comments text exactly, so this string must stay
                    ' identical to the one given to _ProductStockUpdate below; ShipmentID "ABCD"
                    ' with comment "x" gives "Ref:ABCD - x".
                    hasmove = _HasStocMove(product_id, result, "Ref:" & ShipmentID & " - " & Comments)

                    If Not hasmove Then


                        _ProductStockUpdate(product_id, quantity, 2, result, "Ref:" & ShipmentID & " - " & Comments, SourceID, DestinationID)
                        ' The flag is set by plan id and product id, so a product listed on two
                        ' rows updates both detail rows.
                        update_in_stock.CommandText = "UPDATE shipping_plan_detail SET in_stock = 1 WHERE shipping_plan_id = '" & result & "' AND product_id = '" & product_id & "';"
                        _InsertUpdateData(update_in_stock)

                    End If
                Else
                    update_in_stock.CommandText = "UPDATE shipping_plan_detail SET in_stock = 0 WHERE shipping_plan_id = '" & result & "' AND product_id = '" & product_id & "';"
                    _InsertUpdateData(update_in_stock)
                    MsgBox("No se puede realizar esta transferencia porque no hay suficiente inventario en el origen: " & product_id & vbCrLf &
                           " El proceso continuará con el resto de items.", MsgBoxStyle.OkOnly)
                End If
            Next

        End If

        ' This message also appears when the transfer was declined.
        MsgBox("El proceso termino correctamente", MsgBoxStyle.OkOnly)

        ' Disposing the form closes it once the save is done.
        Dispose()
    End Sub

    '////////////Este envío es para CTICargoWise//////////////
    Private Function _sendCtiCargowise(ByVal sale_order_id, ByVal seller_sku, ByVal quantity, ByVal tracking_number, ByVal base64_tracking_number, ByVal carrier_name, ByVal is_kit, ByVal KitItems, ByVal zpl_code, ByVal product_id) As Boolean

        Dim result As Boolean = True
        Dim responseFromServer As String = ""
        Dim jsondata As String = ""

        Dim source_id As Integer
        Dim dbCommand As New MySqlCommand
        Dim dActionRequid As DateTime
        Dim DestinationFList As String
        Dim ShipmentID As String
        Dim TransportName As String
        Dim FinalDestination As Integer

        source_id = SourceListCB.SelectedValue
        ShipmentID = ShipmentIDTxt.Text
        TransportName = TransportNameCB.SelectedItem.ToString
        FinalDestination = DestinationFListCB.SelectedItem.ToString
        ' Contains is case-sensitive: any name with "99" becomes "99 MINUTOS", and names
        ' containing "Fedex" or "FedEx Express Saver" become "FEDEX".
        If carrier_name.ToString.Contains("99") Then
            carrier_name = "99 MINUTOS"
        End If
        If carrier_name.ToString.Contains("Fedex") Or carrier_name.ToString.Contains("FedEx Express Saver") Then
            carrier_name = "FEDEX"
        End If

        ' The selections and the carrier mapping above run outside this Try, so an exception there
        ' reaches the caller without being logged.
        Try
            Dim itemsList As New List(Of MerchantBLLWinForm.wsCTIService.ItemsRequest)()
            ' Recorrer las filas del DataGridView y crear los objetos ItemRequest
            For Each row As DataGridViewRow In Me.DataGridView1.Rows
                ' Skips the grid's blank entry row so it adds no empty item.
                If Not row.IsNewRow Then
                    Dim item As New MerchantBLLWinForm.wsCTIService.ItemsRequest() With {
                        .SKU = row.Cells("product_id").Value.ToString(),
                        .Cantidad = Convert.ToInt32(row.Cells("quantity").Value)
                       }
                    itemsList.Add(item)
                End If

            Next
            Dim itemsArray() As MerchantBLLWinForm.wsCTIService.ItemsRequest = itemsList.ToArray()
            ' Crear el objeto OrderRequest con los datos ingresados
            Dim orderData As New MerchantBLLWinForm.wsCTIService.OrderRequest() With {
                .canal_ventas = "07",
                .cedis = "GRUDAOPOO",
                .consignatario = "AMAZONMEX",
                .cliente_id = "TIEMERMEX",
                .fecha_carga_full = "2024-07-19",
                .fecha_entrega_full = "2024-07-19",
                .fecha_solicitud_full = "2024-07-19",
                .sale_order_id = sale_order_id,
                .num_guia = tracking_number,
                .carrier = carrier_name,
                .items = itemsArray}

            ' Serializar el objeto OrderData a JSON
            Dim serializer As New DataContractJsonSerializer(GetType(MerchantBLLWinForm.wsCTIService.OrderRequest))
            Dim ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, orderData)
            ' Decodes the serialized bytes as UTF-8 to get the JSON text for the logs.
            jsondata = System.Text.Encoding.UTF8.GetString(ms.ToArray(), 0, ms.Length)

            ' Create a request using a URL that can receive a post.
            Dim postUrl As String = "https://cargowise.ctigroup.com.mx:44443/CTIService.svc/Order"
            ' ContentLength is set to the byte count, not the character count, because characters
            ' outside ASCII take several bytes in UTF-8.
            Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsondata)
            Dim request As WebRequest = WebRequest.Create(postUrl)
            request.Headers.Add("SOAPAction", "https://ctiservice.ctigruop.com.mx:44443/CTIService/Order")

            request.ContentType = "application/json"
            request.ContentLength = byteArray.Length
            request.Method = "POST"

            Dim dataStream As System.IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            ' The request time is taken after the body is written and the response time after
            ' GetResponse returns, and both go to the tracking log.
            dActionRequid = Now

            Dim response As WebResponse = request.GetResponse()
            Dim dActionResponse As DateTime = Now

            dataStream = response.GetResponseStream()

            Dim reader As New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd()
            _addRequestTrackwscticw(jsondata, responseFromServer, "0", sale_order_id, "CTI-CargoWise", dActionRequid, dActionResponse)
            '///////Guardar peticion a la tabla anterior que no se ocupara//////
            _addRequestTrack(jsondata, responseFromServer, "0", sale_order_id, "CTI-CargoWise")

            Dim _errores As String()
            ' Success is judged only by whether the response text contains "Error", which is also
            ' case-sensitive.
            If responseFromServer.Contains("Error") Then
                Console.WriteLine(responseFromServer)
                _errores = New String() {sale_order_id, "ERROR", responseFromServer}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(_errores)
                result = False
            Else
                Console.WriteLine(responseFromServer)
                result = True
            End If
            dataStream.Close()
            reader.Close()
            response.Close()
            Return result
        Catch ex As WebException
            Dim dActionResponse As DateTime = Now
            _addRequestTrackwscticw(jsondata, ex.ToString, "0", sale_order_id, "CTI-CargoWise", dActionRequid, dActionResponse)
            _addRequestTrack(jsondata, ex.ToString, "0", sale_order_id, "CTI-CargoWise")

            Dim _errores As String()
            _errores = New String() {sale_order_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(_errores)
            result = False
            Return result
        Catch ex As Exception
            Dim dActionResponse As DateTime = Now
            _addRequestTrackwscticw(jsondata, ex.ToString, "0", sale_order_id, "CTI-CargoWise", dActionRequid, dActionResponse)
            _addRequestTrack(jsondata, ex.ToString, "0", sale_order_id, "CTI-CargoWise")

            Dim _errores As String()
            _errores = New String() {sale_order_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(_errores)
            result = False
            Return result
        End Try
    End Function


    ''' <summary>
    ''' Counts stock_move rows of move_type_id 4 whose source, product and comments all match, and
    ''' returns True when at least one exists. Button1 passes the plan id as the second argument, so
    ''' the source column is compared with the plan id as text.
    ''' </summary>
    Private Function _HasStocMove(product_id, source_id, comments) As Boolean
        Dim dbCommandexist As New MySqlCommand
        Dim exist As Integer

        dbCommandexist.CommandText = "SELECT count(*) FROM stock_move WHERE source = @source AND product_id = @product_id AND move_type_id = 4 AND comments = @comments; "
        dbCommandexist.Parameters.AddWithValue("@source", CStr(source_id))
        dbCommandexist.Parameters.AddWithValue("@product_id", product_id)
        dbCommandexist.Parameters.AddWithValue("@comments", CStr(comments))
        exist = _execScalar(dbCommandexist)
        If exist > 0 Then
            Return True
        End If

        Return False

    End Function
End Class
