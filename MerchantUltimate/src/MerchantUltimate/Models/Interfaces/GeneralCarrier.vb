' Shared helpers for carrier integrations, backed by MySQL. They read carrier credentials and
' fatal error keywords, decide whether an order may be quoted, and post JSON requests that are
' logged against the sale order. They also split a base64 PDF into single-page documents and
' record the guides a carrier created. ResponseContainsError takes the dictionary that
' GetErrorsDic returns, and RegisterGuides calls CreaDevolucion for return labels. Both of those
' methods read the current user from the MDIParent1 form, and RegisterGuides also reads and writes
' SaleOrderDetailForm.
Imports BinaryKits.Zpl.Viewer
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports System.Drawing.Imaging
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MySqlConnector
Imports System.Windows.Forms
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces

Namespace MerchantUltimate.Models.Interfaces
Public Class GeneralCarrier

    ''' <summary>
    ''' Holds the result table of the last lookup. GetCredentialsDic and GetErrorsDic each overwrite
    ''' it, and nothing else here reads it.
    ''' </summary>
    Dim _transientDt As DataTable

    ''' <summary>
    ''' Calls a stored procedure and maps the title of each credential row to its value for the
    ''' named carrier. It returns Nothing if the query or the mapping fails, including when two rows
    ''' share a title, since Dictionary.Add throws on a duplicate key.
    ''' </summary>
    Public Function GetCredentialsDic(carrier_name As String) As Dictionary(Of String, String)
        Dim credentialsDic As New Dictionary(Of String, String)()
        Try
            Dim cmd As New MySqlCommand("CALL SP_Creator_GetCarrierCredentials(@carrier_name)")
            cmd.Parameters.AddWithValue("@carrier_name", carrier_name)
            _transientDt = ModelMain._GetDataTable(cmd)

            For Each row As DataRow In _transientDt.Rows
                credentialsDic.Add(row.Item("title").ToString(), row.Item("value").ToString())
            Next

            Return credentialsDic
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Maps each FATAL error keyword for the given API source to a pair of (normalized message,
    ''' error code). A duplicate keyword makes Add throw, so the caller gets Nothing instead of a
    ''' partial dictionary.
    ''' </summary>
    Public Function GetErrorsDic(carrierId As String) As Dictionary(Of String, (String, String))
        Dim data As New Dictionary(Of String, (String, String))()

        Try

            Dim cmd As New MySqlCommand("SELECT keyword_error, normalized_error, error_code FROM normalized_api_errors WHERE severity='FATAL' AND api_source_id = @carrierId;")
            cmd.Parameters.AddWithValue("@carrierId", carrierId)
            _transientDt = ModelMain._GetDataTable(cmd)

            For Each row As DataRow In _transientDt.Rows
                data.Add(row("keyword_error").ToString(), (row("normalized_error").ToString(), row("error_code").ToString()))
            Next

            Return data
        Catch

            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Looks for each keyword in the response as a plain, case-sensitive substring and stops at the
    ''' first match the dictionary enumerates, showing one "code: message" box. For example, keyword
    ''' "Invalid zip" with pair ("Bad postal code", "E12") found in the body shows "E12: Bad postal
    ''' code" and returns True. An empty dictionary returns False.
    ''' </summary>
    Public Function ResponseContainsError(contentResponse As String, errors As Dictionary(Of String, (String, String))) As Boolean

        ' A Nothing errors dictionary, which is what GetErrorsDic returns on failure, throws here
        ' and reaches the Catch, so the response counts as an error. A Nothing response does the
        ' same as soon as there is any keyword to check.
        Try

            ' Recorremos los errores
            For Each kvp As KeyValuePair(Of String, (String, String)) In errors

                If Not contentResponse.Contains(kvp.Key) Then
                    Continue For
                End If

                MsgBox($"{kvp.Value.Item2}: {kvp.Value.Item1}", vbCritical, "Error al crear la guia")

                Return True

            Next

            Return False
        Catch

            ' Si ocurre un error, devolvemos True
            Return True
        End Try


    End Function

    ''' <summary>
    ''' Header, detail and tracking rows are written in one transaction. Any exception cancels all
    ''' three, and the exception is passed on to the caller.
    ''' </summary>
    Public Sub CreaDevolucion(sale_order_id As String,
                              current_status As Integer,
                              reason_id As Integer,
                              carrier_id As Integer,
                              product_id As Integer,
                              tracking_number As String,
                              comments As String,
                              quantity As Integer)

        Dim Tran As clsConexionTransaccion = New clsConexionTransaccion
        Try

            Tran.Inicia()

            Tran.EjecutaConsulta("INSERT INTO return_header " _
                                                & "(sale_order_id, date_created, date_return, status_id, user_id, return_reason_id) " _
                                                & "VALUES (@sale_order_id, Now(), NOW(), " & current_status & ", " & MDIParent1.UserID_lbl.Text & ", " & reason_id & ")", {New MySqlParameter("@sale_order_id", sale_order_id)})

            ' Read straight after the header insert, so LAST_INSERT_ID gives the new return_header
            ' id that the detail and tracking rows link to. The SELECTs in between don't change
            ' it.
            Dim id_return As Object = Tran.TraeDataTable("SELECT LAST_INSERT_ID()").Rows(0)(0)

            ' The forward tracking number comes from the newest shipping_label_info row for the
            ' order. If there is none, the newest sale_order_header row is used instead.
            Dim dtLabels As DataTable = Tran.TraeDataTable("SELECT E.tracking_number, E.carrier_name, U.user_name, E.user_id FROM shipping_label_info E JOIN user U on E.user_id = U.user_id WHERE E.sale_order_id = @sale_order_id ORDER BY date_created DESC", {New MySqlParameter("@sale_order_id", sale_order_id)})

            If dtLabels.Rows.Count = 0 Then
                dtLabels = Tran.TraeDataTable("SELECT H.tracking_number, H.shipment_provider AS carrier_name, H.user_id, U.user_name " &
                                                          "FROM sale_order_header H " &
                                                          "JOIN user U on H.user_id = U.user_id WHERE H.sale_order_id = @sale_order_id ORDER BY H.date_add DESC", {New MySqlParameter("@sale_order_id", sale_order_id)})
            End If

            ' Only carrier_name is used from this row. An unknown carrier_id leaves the table
            ' empty, so Rows(0) below throws and the transaction is cancelled.
            Dim dtCarriers As DataTable = Tran.TraeDataTable("SELECT * FROM carrier WHERE carrier_id=" & carrier_id)


            ' If neither label source had a row, dtLabels.Rows(0) throws here and all inserts are
            ' rolled back. A Nothing tracking number or comment is stored as an empty string.
            Tran.EjecutaConsulta("INSERT INTO return_detail (id_return, product_id, quantity, trackingNumber_forward, carrierName_return, trackingNumber_return, comments, date_created, date_processing, location_id, carrier_id, cancelled_comments) " _
                            & "VALUES (" & id_return & ", " & product_id & ", " & quantity & ", @tracking_forward, @carrier_name, @tracking_number, @comments, NOW(), NULL, NULL, NULL, NULL)",
                            {New MySqlParameter("@tracking_forward", dtLabels.Rows(0)("tracking_number").ToString()),
                             New MySqlParameter("@carrier_name", dtCarriers.Rows(0)("carrier_name").ToString()),
                             New MySqlParameter("@tracking_number", If(tracking_number, "")),
                             New MySqlParameter("@comments", If(comments, ""))})

            ' The first tracking entry gets status_id 2 and the same user as the header.
            Tran.EjecutaConsulta("INSERT INTO return_tracking (id_return, status_id, date_created, user_id) " _
                            & "VALUES (" & id_return & ", 2, NOW(), " & MDIParent1.UserID_lbl.Text & ")", {})

            Tran.Termina()

        Catch ex As Exception
            Tran.Cancela()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' True only when customerId equals one whole entry of the pipe-separated value in the first
    ''' matching configuration row. For value "12|45|7", customer "45" matches but "4" doesn't. A
    ''' missing row makes Rows(0) throw, which yields False.
    ''' </summary>
    Public Function CarrierIsActive(nameConfig As String, customerId As String) As Boolean
        Try
            Dim cmd As New MySqlCommand("select * from m_configuration where name = @nameConfig")
            cmd.Parameters.AddWithValue("@nameConfig", nameConfig)
            Dim dt As DataTable = ModelMain._GetDataTable(cmd)
            Dim arr As String() = dt.Rows(0)("value").ToString().Split("|"c)
            If arr.Contains(customerId) Then
                Return True
            End If
            Return False


        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when an active product_Block row exists for this product and carrier, or when
    ''' the lookup returns Nothing. No rows, or an exception, gives False.
    ''' </summary>
    Public Function ProductIsActive(carrier_id As Integer, productId As String) As Boolean
        Try
            Dim cmd As New MySqlCommand("select * from product_Block where product_id = @productId and carrier_id = @carrier_id and activo =1")
            cmd.Parameters.AddWithValue("@productId", productId)
            cmd.Parameters.AddWithValue("@carrier_id", carrier_id)
            Dim dt As DataTable = ModelMain._GetDataTable(cmd)
            If dt Is Nothing OrElse dt.Rows.Count > 0 Then
                Return True
            End If
            Return False

        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Cotizan los clientes de la lista nameConfig (con la cotizacion por CP, cualquiera; si no,
    ''' QuoteBlock) y los productos que la paqueteria no bloquea.
    ''' </summary>
    Public Function CanQuote(order As DB.RequiredCarriersProps, nameConfig As String, carrierId As Integer) As Boolean
        ' And evaluates both sides, so the configuration query runs even when QuoteByZip is set.
        ' An unlisted customer with QuoteByZip False sets QuoteBlock and returns before the
        ' product check. A listed customer, or any zip quote, gets the result of ProductIsActive.
        If Not CarrierIsActive(nameConfig, order.customer_id) And Not order.QuoteByZip Then
            order.QuoteBlock = True
            Return False
        End If
        Return ProductIsActive(carrierId, order.product_id)
    End Function

    ''' <summary>
    ''' POST del request en JSON; con pedido, la peticion y la respuesta quedan en pcg_request con
    ''' el source dado.
    ''' </summary>
    Public Function PostRequest(order As DB.RequiredCarriersProps, url As String, headers As Dictionary(Of String, String), request As Object, source As String) As RestSharp.IRestResponse
        ' The object is serialized with Newtonsoft defaults and sent as the raw body, and that
        ' same string is what gets logged.
        Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(request)
        Dim response As RestSharp.IRestResponse = _ApiHandler(url, RestSharp.Method.POST, headers, Nothing, body)
        ' Logging runs only after the call has returned, and is skipped when the order has no
        ' sale_order_id.
        If Not String.IsNullOrEmpty(order.sale_order_id) Then _addRequestTrack(body, response.Content, "0", order.sale_order_id, source)
        Return response
    End Function

    Public Async Function PostRequestAsync(order As DB.RequiredCarriersProps, url As String, headers As Dictionary(Of String, String), request As Object, source As String) As Task(Of RestSharp.IRestResponse)
        Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(request)
        ' Same flow as PostRequest with the HTTP call awaited; the tracking call after it isn't
        ' awaited.
        Dim response As RestSharp.IRestResponse = Await _ApiHandlerAsync(url, RestSharp.Method.POST, headers, Nothing, body)
        If Not String.IsNullOrEmpty(order.sale_order_id) Then _addRequestTrack(body, response.Content, "0", order.sale_order_id, source)
        Return response
    End Function

    ''' <summary>
    ''' Splits a base64 PDF into a list of base64 strings, one single-page PDF each, in page order.
    ''' It returns Nothing when the text isn't valid base64 or the PDF can't be read.
    ''' </summary>
    Public Function SplitBase64Pages(base64Pdf As String) As List(Of String)
        Try
            ' Removes spaces, CRLF, LF, tabs and backslashes first, so base64 that is wrapped or
            ' JSON-escaped (with "/" sent as "\/") still decodes.
            Dim trimmedString As String = base64Pdf.Replace(" ", "").Replace(vbCrLf, "").Replace(vbLf, "").Replace(vbTab, "").Replace("\", "")
            Dim pdfBytes As Byte() = Convert.FromBase64String(trimmedString)
            Dim pages As New List(Of String)
            Using reader As New PdfReader(pdfBytes)
                Dim totalPages As Integer = reader.NumberOfPages

                ' iTextSharp numbers pages from 1, so a 3-page file yields pages 1, 2 and 3.
                For pageNum As Integer = 1 To totalPages
                    Using stream As New MemoryStream()
                        Using document As New Document()
                            Using copy As New PdfCopy(document, stream)
                                document.Open()
                                Dim page As PdfImportedPage = copy.GetImportedPage(reader, pageNum)
                                copy.AddPage(page)
                            End Using
                        End Using

                        ' The bytes are taken only after PdfCopy and Document are closed, because
                        ' closing is what writes the finished PDF into the stream.
                        ' MemoryStream.ToArray still works after the stream is closed.
                        pages.Add(Convert.ToBase64String(stream.ToArray()))
                    End Using
                Next
            End Using

            Return pages
        Catch ex As PdfException
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Registra las guias que una paqueteria acaba de crear (numero de guia → etiqueta en base64),
    ''' como lo hace AMPM al final de CreateLabel: una llamada a SP_Creator_RegisterGuides por guia
    ''' con el costo cotizado repartido entre ellas; con la primera guia, la devolucion (LabelType 2)
    ''' o la garantia (LabelType 3); la marca de multiguia cuando son dos o mas y se actualiza el
    ''' encabezado; y la primera guia en SaleOrderDetailForm.
    ''' </summary>
    Public Sub RegisterGuides(order As DB.RequiredCarriersProps, carrierName As String, carrierId As String, labels As Dictionary(Of String, String))
        ' Each guide is registered by its own stored-procedure call, with no shared transaction
        ' here. Guides already registered stay in place if a later step throws.
        For Each label As KeyValuePair(Of String, String) In labels
            Dim registerCmd As New MySqlCommand("CALL SP_Creator_RegisterGuides(@saleOrderId, @trackingNumber, @carrierName, @carrierId, @serviceType, @amount, @labelType, @userId, @label, @updateHeader)")
            registerCmd.Parameters.AddWithValue("@saleOrderId", order.sale_order_id)
            registerCmd.Parameters.AddWithValue("@trackingNumber", label.Key)
            registerCmd.Parameters.AddWithValue("@carrierName", carrierName)
            registerCmd.Parameters.AddWithValue("@carrierId", carrierId)
            registerCmd.Parameters.AddWithValue("@serviceType", order.ServiceType)
            ' The quoted amount is split evenly. VB's / is floating division, so 250 across 2
            ' guides gives 125 each and 100 across 3 gives 33.33…, never a truncated value.
            registerCmd.Parameters.AddWithValue("@amount", order.AmountQuote / labels.Count)
            registerCmd.Parameters.AddWithValue("@labelType", order.LabelType)
            registerCmd.Parameters.AddWithValue("@userId", MDIParent1.UserID_lbl.Text)
            registerCmd.Parameters.AddWithValue("@label", label.Value)
            registerCmd.Parameters.AddWithValue("@updateHeader", order.UpdateHeader)
            ModelMain._InsertUpdateData(registerCmd)
        Next

        ' Only the first guide the dictionary enumerates is used for the return or the warranty.
        ' An empty dictionary makes First() throw here or at the last line.
        Select Case order.LabelType
            Case 2
                ' CreaDevolucion rolls back its own rows and rethrows, so the guides above stay
                ' registered while the header flag and the form are left unchanged.
                CreaDevolucion(order.sale_order_id, 1, 8, CInt(carrierId), SaleOrderDetailForm.ProductIdTXT.Text,
                               labels.Keys.First(), "", CInt(order.quantity))
            Case 3
                Dim warrantyCmd As New MySqlCommand("UPDATE sale_order_warranty SET tracking_number = @trackingNumber WHERE sale_order_id = @saleOrderId")
                warrantyCmd.Parameters.AddWithValue("@trackingNumber", labels.Keys.First())
                warrantyCmd.Parameters.AddWithValue("@saleOrderId", order.sale_order_id)
                ModelMain._InsertUpdateData(warrantyCmd)
        End Select

        ' The flag stores the guide count, so three guides set multiguia_flag to 3. A single
        ' guide, or an UpdateHeader other than 1, leaves the header untouched.
        If labels.Count >= 2 And order.UpdateHeader = 1 Then
            Dim multiguiaCmd As New MySqlCommand("UPDATE sale_order_header SET multiguia_flag = @multiguia WHERE sale_order_id= @saleOrderId")
            multiguiaCmd.Parameters.AddWithValue("@multiguia", labels.Count)
            multiguiaCmd.Parameters.AddWithValue("@saleOrderId", order.sale_order_id)
            ModelMain._InsertUpdateData(multiguiaCmd)
        End If

        SaleOrderDetailForm.TrackingNumberTxt.Text = labels.Keys.First()
    End Sub

    ''' <summary>
    ''' Accepts the dimensions only when all three parse and none exceeds 70: 70 passes, 70.5 fails.
    ''' Parsing uses the current culture, and Nothing or non-numeric text returns False.
    ''' </summary>
    Public Function ValidateSize99Min(width As String, height As String, length As String) As Boolean
        Try
            Dim arr As Double() = {Double.Parse(width), Double.Parse(height), Double.Parse(length)}
            If arr.Count(Function(d) d > 70) > 0 Then

                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
End Namespace
