' Shared helpers for the Windows Forms screens: MySQL query wrappers, logging of outside API
' calls, REST requests, turning ZPL labels into base64 PDFs, grid display and export, and text
' escaping for JSON and XML. Callers build a MySqlCommand with its text and parameters. The
' wrappers pass only that text and the parameter array to clsConexion, so any connection set on
' the command is not used. The logging helpers and _GetDataSet read and write labels on MDIParent1
' (the user id and the status text), so that form must exist when they run. The label helpers and
' the exports hand back base64 text or files on disk, not printed output.
Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF.Modelos
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports MerchantBLLWPF
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.Configuration
Imports RestSharp
Imports BinaryKits.Zpl.Viewer
Imports PdfPrintingNet
Imports Newtonsoft.Json
Imports HtmlAgilityPack
Imports System.Data.SqlClient
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI.Docking
Imports System.Security.Cryptography
Imports Telerik.WinControls.UI.Localization
Imports Telerik.WinControls

Module ModelMain

    ''' <summary>
    ''' Returns the first column of the first row as text. With no rows the Integer 0 is converted,
    ''' so callers get "0" rather than Nothing or an empty string.
    ''' </summary>
    Public Function _execScalar(ByVal cmd As MySqlCommand) As String
        Dim oCnn As New clsConexion
        Dim dt As DataTable = oCnn.TraeDataTable(cmd.CommandText, cmd.Parameters.ToArray, CommandType.Text)

        If dt.Rows.Count > 0 Then
            Return dt.Rows(0)(0).ToString
        Else
            Return 0
        End If
    End Function
    Public Function _GetDataSet(ByVal cmd As MySqlCommand, dsName As String) As System.Data.DataSet
        ' The "db_conn" connection is built only to show its DataSource in the status label; the
        ' query itself runs through clsConexion.
        Dim cn As MySqlConnection = _
            New MySqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("db_conn").ConnectionString)
        MDIParent1.MDIStatus_lbl.Text = cn.DataSource
        Dim oCnn As New clsConexion
        Dim ds As DataSet = oCnn.TraeDataSet(cmd.CommandText, cmd.Parameters.ToArray, CommandType.Text)

        ' A result with no tables comes back as Nothing, so callers must check for Nothing before
        ' using Tables(0).
        If ds.Tables.Count > 0 Then
            Return ds
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Like _GetDataTable and _GetDataTableWithoutConstraints, this returns Nothing rather than an
    ''' empty table when the query finds no rows, so callers test for Nothing, not for Rows.Count =
    ''' 0.
    ''' </summary>
    Public Function _GetDataTable_CBT(ByVal cmd As MySqlCommand) As System.Data.DataTable
        Dim oCnn As New clsConexion
        Dim dt As DataTable = oCnn.TraeDataTable_CBT(cmd.CommandText, cmd.Parameters.ToArray, CommandType.Text)

        If dt.Rows.Count > 0 Then
            Return dt
        Else
            Return Nothing
        End If
    End Function
    Public Function _GetDataTable(ByVal cmd As MySqlCommand) As System.Data.DataTable
        Dim oCnn As New clsConexion
        Dim dt As DataTable = oCnn.TraeDataTable(cmd.CommandText, cmd.Parameters.ToArray, CommandType.Text)

        If dt.Rows.Count > 0 Then
            Return dt
        Else
            Return Nothing
        End If
    End Function
    Public Function _GetDataTableWithoutConstraints(ByVal cmd As MySqlCommand) As System.Data.DataTable
        Dim oCnn As New clsConexion
        Dim dt As DataTable = oCnn.TraeDataTableWithoutConstraints(cmd.CommandText, cmd.Parameters.ToArray, CommandType.Text)

        If dt.Rows.Count > 0 Then
            Return dt
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' True when at least one row was affected. An UPDATE or DELETE whose WHERE clause matches
    ''' nothing therefore reports False even though the statement ran without error.
    ''' </summary>
    Public Function _InsertUpdateData(ByVal cmd As MySqlCommand) As Boolean
        Dim oCnn As New clsConexion
        Dim rowsAffected As Integer = oCnn.EjecutaConsulta(cmd.CommandText, cmd.Parameters.ToArray, CommandType.Text)

        If rowsAffected = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Function _ScrapBetween(HtmlBody As String, StartString As String, EndString As String)

        Dim StartLoc As Integer   'Position of StartString in HtmlBody
        Dim EndLoc As Integer     'Position of EndString in HtmlBody
        Dim TempBody As String    'Temporary HtmlBody manipulation

        Try
            ' InStr is 1-based, so StartLoc is the position of StartString counted from 1. Used as
            ' a 0-based Substring index, it skips only the first character of StartString. For
            ' HtmlBody "x<b>hi</b>" with "<b>" and "</b>": StartLoc = 2 and TempBody = "b>hi</b>".
            StartLoc = InStr(1, HtmlBody, StartString)              'Get starting point of relevant data
            If StartLoc = 0 Then Return ""
            TempBody = HtmlBody.Substring(StartLoc)                 'Make a new string with relevant information after start position
            ' Continuing the example, EndLoc = InStr("b>hi</b>", "</b>") = 5. If EndString is
            ' absent, EndLoc is 0, the length below turns negative, Substring throws, and the
            ' Catch returns "".
            EndLoc = InStr(1, TempBody, EndString)                  'Find end position of relevant information
            ' This skips the remaining Len(StartString) - 1 characters of the start marker and
            ' keeps EndLoc - Len(StartString) characters: Substring(2, 5 - 3) gives "hi".
            TempBody = TempBody.Substring(Len(StartString) - 1, EndLoc - Len(StartString)) 'Make a new string from start and end position of relevant information
            Return TempBody                                         'Return relevant information

        Catch ex As Exception 'No start or end point found

            Return ""


        End Try

    End Function
    ''' <summary>
    ''' Logs one outside request and its response in pcg_request, stamped with the database server's
    ''' NOW() and the user id shown in MDIParent1.
    ''' </summary>
    Public Sub _addRequestTrack(request_str, response_str, purchase_order_id, sale_order_id, source)
        Dim cmd As New MySqlCommand
        cmd.CommandText = "INSERT INTO `pcg_request` (`request_str`, `response_str` , `purchase_order_id`, `sale_order_id`, `date_created`, `source`, user_id) VALUES ( @request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), @source, @user_id);"
        cmd.Parameters.AddWithValue("@request_str", request_str)
        cmd.Parameters.AddWithValue("@response_str", response_str)
        cmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@source", source)
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(cmd)
    End Sub
    Public Sub _addRequestCartaPorte99Min(request_str, response_str, purchase_order_id, sale_order_id, source, tracking_number, customer_id, status)
        Dim cmd As New MySqlCommand
        ' Writes a carta porte record; carrier_id is always written as 19 whatever the caller
        ' passes.
        cmd.CommandText = "INSERT INTO pcg_carta_porte (sale_order_id, tracking_number,customer_id, carrier_id, request_str, response_str, estatus, date_created, source, user_id)VALUES(@sale_order_id, @tracking_number,@customer_id,@carrier_id,@request_str,@response_str,@estatus,NOW(),@source,@user_id);"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@customer_id", customer_id)
        cmd.Parameters.AddWithValue("@carrier_id", 19)
        cmd.Parameters.AddWithValue("@request_str", request_str)
        cmd.Parameters.AddWithValue("@response_str", response_str)
        cmd.Parameters.AddWithValue("@estatus", status)
        cmd.Parameters.AddWithValue("@source", source)
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(cmd)
    End Sub
    Public Sub _addRequestTrackwscticw(request_str, response_str, purchase_order_id, sale_order_id, source, date_start, date_end)
        Dim cmd As New MySqlCommand
        ' Same log as _addRequestTrack, but in pcg_request_API_CTI_CW and with the caller's
        ' date_start and date_end added.
        cmd.CommandText = "INSERT INTO `pcg_request_API_CTI_CW` (`request_str`, `response_str` , `purchase_order_id`, `sale_order_id`, `date_created`, `source`, user_id, date_start, date_end) VALUES ( @request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), @source, @user_id, @date_start, @date_end );"
        cmd.Parameters.AddWithValue("@request_str", request_str)
        cmd.Parameters.AddWithValue("@response_str", response_str)
        cmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@source", source)
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        cmd.Parameters.AddWithValue("@date_start", date_start)
        cmd.Parameters.AddWithValue("@date_end", date_end)
        _InsertUpdateData(cmd)
    End Sub
    Public Sub TestDoEvents(ByVal sec)
        ' Runs sec + 1 times, because 0 To sec includes both ends. Each pass pumps the pending
        ' window messages once, with no wait between passes.
        For i As Integer = 0 To sec
            My.Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Sends one synchronous RestSharp request to url and returns its response, or Nothing if
    ''' anything throws. Callers must check for Nothing before reading the result.
    ''' </summary>
    Public Function _ApiHandler(url As String, method As Method, Optional headers As Dictionary(Of String, String) = Nothing, Optional parameters As Dictionary(Of String, String) = Nothing, Optional body As String = Nothing)
        Try
            ' inicio
            Dim client = New RestClient(url)
            ' The empty resource means url must already be the full endpoint.
            Dim request = New RestRequest("", method, DataFormat.Json)

            If headers IsNot Nothing Then
                request.AddHeaders(headers)
            End If

            If parameters IsNot Nothing Then
                For Each param As KeyValuePair(Of String, String) In parameters
                    ' These are added with RestSharp's default parameter type, so they go to the
                    ' query string or the form body depending on the method.
                    request.AddParameter(param.Key, param.Value)
                Next
            End If

            If Not String.IsNullOrEmpty(body) Then
                request.AddJsonBody(body)
            End If

            Return client.Execute(request)
            'fin
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Splits a ZPL text holding several labels and renders each label to a single-page PDF of
    ''' width × height. It returns the PDFs as base64, keyed by a tracking value read from the
    ''' label. On any exception it shows a message and returns Nothing.
    ''' </summary>
    Public Function _SplitZplNConvertBase64(labelZpl As String, Optional width As Single = 102.0F, Optional height As Single = 153.0F) As Dictionary(Of String, String)

        Dim zplRegexs As New List(Of String) From {
            "\^FD(\d{12})\^FS",
            "\>;(.*?)\^FS",
            "\^FDWAYBILL\s(\d+\s\d+\s\d+)\^FS",
            "\^FO66(.*?)\^FS",
            "\>;(.*?)\^FS"
        }

        Dim zplSplitBy = New List(Of String)

        Dim savedZpl = New Dictionary(Of String, String)

        Try
            ' Each piece loses its "^XZ " separator, so the loop below trims the piece and puts
            ' "^XZ" back on the end.
            Dim unionZplSplit = Regex.Split(labelZpl, "\^XZ ")

            For index As Integer = 1 To unionZplSplit.Length
                zplSplitBy.Add(unionZplSplit(index - 1).Trim + "^XZ")
            Next

            If zplSplitBy.Count <= 0 Then
                zplSplitBy.Add(labelZpl)
            End If

            Dim base64 As String = ""
            Dim namefile As MatchCollection = Nothing


            For Each zpl As String In zplSplitBy
                ' Accents are removed before both matching and rendering, so the key and the drawn
                ' text use the unaccented characters.
                Dim ZPL_fix As String = RemoveAccents(zpl)

                ' The patterns are tried in list order, and the first one with any match wins. If
                ' none match, namefile is left holding the last pattern's empty match set.
                For Each pattern As String In zplRegexs
                    namefile = Regex.Matches(ZPL_fix, pattern)

                    If namefile.Count > 0 Then
                        Exit For
                    End If
                Next


                ' A fresh storage and drawer are made for each label. PdfOutput makes DrawPdf
                ' return PDF bytes rather than an image.
                Dim storage As IPrinterStorage = New PrinterStorage()
                Dim options As BinaryKits.Zpl.Viewer.ElementDrawers.DrawerOptions = New BinaryKits.Zpl.Viewer.ElementDrawers.DrawerOptions()
                options.PdfOutput = True
                options.RenderQuality = 100
                Dim elementDrawer As ZplElementDrawer = New ZplElementDrawer(storage, options)

                Dim analyzer As ZplAnalyzer = New ZplAnalyzer(storage)
                Dim analyzeInfo As BinaryKits.Zpl.Viewer.Models.AnalyzeInfo = analyzer.Analyze(ZPL_fix)

                ' Only the first label found by the analyzer is drawn; any further ^XA blocks
                ' within this piece are ignored.
                Dim bb As Byte() = elementDrawer.DrawPdf(analyzeInfo.LabelInfos.Item(0).ZplElements, width, height, 8)

                ' This converts to PDF points. With the defaults, 102 × 2.833 = 288.966 wide and
                ' 153 × 2.833 = 433.449 high.
                Dim paperWidth = CSng(width * 2.833)
                Dim paperHeight = CSng(height * 2.833)

                Using newFileStream As New MemoryStream(bb)
                    Using labelReader As New iTextSharp.text.pdf.PdfReader(newFileStream)
                        Using outputStream As New MemoryStream()
                            Dim size As New iTextSharp.text.Rectangle(0, 0, paperWidth, paperHeight)

                            Using doc As New iTextSharp.text.Document(size)
                                Using writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, outputStream)
                                    doc.Open()
                                    Dim content As iTextSharp.text.pdf.PdfContentByte = writer.DirectContent
                                    ' Only page 1 of the rendered PDF is copied into the new
                                    ' document.
                                    Dim page As iTextSharp.text.pdf.PdfImportedPage = writer.GetImportedPage(labelReader, 1)
                                    Dim originalSize As iTextSharp.text.Rectangle = labelReader.GetPageSizeWithRotation(1)
                                    ' The two factors stretch the imported page to fill the new
                                    ' page exactly. For example, an original 300 points wide gives
                                    ' 288.966 / 300 ≈ 0.963. Because width and height scale
                                    ' independently, the label's proportions can change.
                                    Dim scaleWidth As Single = paperWidth / originalSize.Width
                                    Dim scaleHeight As Single = paperHeight / originalSize.Height
                                    content.AddTemplate(page, scaleWidth, 0, 0, scaleHeight, 0, 0)
                                    doc.Close()
                                End Using

                                ' This is read after the writer block has closed the document, so
                                ' the stream holds the finished PDF. ToArray still works on a
                                ' closed MemoryStream.
                                base64 = Convert.ToBase64String(outputStream.ToArray())
                            End Using
                        End Using
                    End Using
                End Using

                If Not String.IsNullOrEmpty(base64) Then
                    ' A label that no pattern matched has no tracking number and is left out, and a
                    ' tracking number that repeats within one input keeps its first label; the other
                    ' labels are still returned.
                    If namefile.Count > 0 AndAlso Not savedZpl.ContainsKey(namefile(0).Groups(1).Value) Then
                        savedZpl.Add(namefile(0).Groups(1).Value, base64)
                    End If
                Else
                    ' An empty result ends the whole call with Nothing, dropping any labels
                    ' already collected.
                    Return Nothing
                End If
            Next
            Return savedZpl
        Catch ex As Exception
            MsgBox("Error al separar el ZPL: " + ex.Message, vbExclamation, "Aviso")
            Return Nothing
        End Try
    End Function
    Public Function _ZplToPdfBase64(zpl As String, Optional pdfOrOctet As Boolean = True) As String
        Try
            ' The conversion endpoint comes from the m_configuration row ENDPOINT_LABELARY, so it
            ' can be changed without rebuilding.
            Dim url As String = _execScalar(New MySqlCommand("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LABELARY';"))

            Dim client = New RestClient(url)
            Dim request = New RestRequest("", Method.POST)
            ' pdfOrOctet chooses the format requested from the service: True asks for PDF, False
            ' for raw bytes.
            request.AddHeader("Accept", If(pdfOrOctet, "application/pdf", "application/octet-stream"))
            ' The ZPL is sent as the whole request body, as is, under that content type, not as a
            ' key=value pair.
            request.AddParameter("application/x-www-form-urlencoded", zpl, ParameterType.RequestBody)
            Dim responseApi = client.Execute(request)

            ' If no bytes came back, converting RawBytes throws and this function returns
            ' Nothing.
            Return Convert.ToBase64String(responseApi.RawBytes)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function RemoveAccents(ByVal input As String) As String
        Try
            ' FormD splits each accented letter into its base letter and a combining mark, for
            ' example "é" into "e" + U+0301. The regex then deletes the marks, and FormC joins
            ' what remains, so "canción" becomes "cancion". Nothing input makes Normalize throw,
            ' and the function returns Nothing.
            Dim normalizedString As String = input.Normalize(NormalizationForm.FormD)
            Dim diacriticsRegex As New System.Text.RegularExpressions.Regex("\p{IsCombiningDiacriticalMarks}+")
            Dim safeASCII As String = diacriticsRegex.Replace(normalizedString, String.Empty)
            Return safeASCII.Normalize(NormalizationForm.FormC)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Async form of _ApiHandler with a time limit. It awaits the response, or returns Nothing if
    ''' the request throws.
    ''' </summary>
    Public Async Function _ApiHandlerAsync(url As String, method As Method, Optional headers As Dictionary(Of String, String) = Nothing, Optional parameters As Dictionary(Of String, String) = Nothing, Optional body As String = Nothing) As Task(Of IRestResponse)
        Try
            Dim client As RestClient = New RestClient(url)
            Dim request As RestRequest = New RestRequest("", method, DataFormat.Json)
            ' RestSharp takes the timeout in milliseconds.
            request.Timeout = 10000 ' Timeout de 10 segundos
            If headers IsNot Nothing Then
                request.AddHeaders(headers)
            End If
            If parameters IsNot Nothing Then
                For Each param As KeyValuePair(Of String, String) In parameters
                    request.AddParameter(param.Key, param.Value)
                Next
            End If
            If Not String.IsNullOrEmpty(body) Then
                request.AddJsonBody(body)
            End If
            Return Await client.ExecuteAsync(request)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes the ticked rows of a list (check box in column 0) to a ';'-separated text file
    ''' C:\MerchantExport\&lt;fileName&gt;_&lt;yyyyMMddHHmmss&gt;.txt, headed by the column names, and
    ''' opens the folder.
    ''' </summary>
    Public Sub _ExportCheckedRows(grid As DataGridView, fileName As String)
        Dim _fecha As DateTime = DateTime.Now
        Dim pathCustomFolder As String = "C:\MerchantExport"
        If Not System.IO.Directory.Exists(pathCustomFolder) Then
            System.IO.Directory.CreateDirectory(pathCustomFolder)
        End If

        Dim delimiter As String = ";"
        Dim SW As System.IO.StreamWriter = System.IO.File.CreateText(pathCustomFolder & "\" & fileName & "_" & _fecha.ToString("yyyyMMddHHmmss") & ".txt")
        ' The header row uses column names, including the check box column's name. Any ';' inside
        ' a name is removed so the column count per line stays fixed.
        SW.WriteLine(String.Join(delimiter, grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name.Replace(delimiter, ""))))
        For Each row As DataGridViewRow In grid.Rows
            ' An unset check box cell converts to False, so only ticked rows are written.
            If row.Cells(0).Value Then
                ' Nothing becomes "". The delimiter and CR/LF are removed from each value, so
                ' "a;b" is written as "ab" and every row stays on one line with one field per
                ' column.
                SW.WriteLine(String.Join(delimiter, row.Cells.Cast(Of DataGridViewCell).Select(Function(c) If(c.Value, "").ToString.Replace(delimiter, "").Replace(vbCr, "").Replace(vbLf, ""))))
            End If
        Next
        SW.Close()

        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")
    End Sub
    ''' <summary>
    ''' Shows a list's search in its grid: the rows after a check box column "chk" at index 0,
    ''' which is typed in with the editable columns named (the rest is read-only), and the count in
    ''' the group box. With no rows the grid stays empty, the box says "Resultado: 0", a message
    ''' says so and Nothing is returned.
    ''' </summary>
    Public Function _ShowCheckList(grid As DataGridView, box As GroupBox, cmd As MySqlCommand, dsName As String, ParamArray editable() As String) As DataTable
        ' EndEdit commits any pending cell edit first. The old columns, including the previous
        ' "chk" column, are then removed before the grid is unbound, so the new table starts from
        ' a bare grid.
        grid.EndEdit()
        grid.Columns.Clear()
        grid.DataSource = Nothing
        Dim ds As DataSet = _GetDataSet(cmd, dsName)

        If ds.Tables(0).Rows.Count <= 0 Then
            box.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Return Nothing
        End If
        box.Text = "Resultado: " & ds.Tables(0).Rows.Count & " registros"

        grid.DataSource = ds.Tables(0)
        ' The check box column is added after binding, so it is an unbound column placed in front
        ' of the data columns.
        grid.Columns.Insert(0, New DataGridViewCheckBoxColumn With {.Name = "chk", .HeaderText = "", .Width = 25})
        For Each column As DataGridViewColumn In grid.Columns
            ' For example, with editable = {"qty"}, only "chk" and "qty" can be typed in. The
            ' comparison is on column names and is case-sensitive.
            column.ReadOnly = column.Name <> "chk" And Not editable.Contains(column.Name)
        Next
        Return ds.Tables(0)
    End Function
    ''' <summary>
    ''' The grid's rows as an Excel book C:\MerchantExport\&lt;fileName&gt;_&lt;yyyyMMddHHmmss&gt;.xlsx,
    ''' opened once written; with nothing to write, a message says so.
    ''' </summary>
    Public Sub _ExportGridToExcel(grid As DataGridView, fileName As String)
        Dim strDate As DateTime = DateTime.Now
        Dim dir As String = "C:\MerchantExport"
        If Not System.IO.Directory.Exists(dir) Then System.IO.Directory.CreateDirectory(dir)
        Dim ruta As String = dir & "\" & fileName & "_" & strDate.ToString("yyyyMMddHHmmss") & ".xlsx"
        ' GeneraExcel's Boolean result decides the outcome: True opens the new file with its
        ' default program, False shows the message.
        If New MerchantBLLWinForm.Exporta_dt_to_excel().GeneraExcel(grid.DataSource, ruta) Then
            Process.Start(ruta)
        Else
            MsgBox("Sin resultados para exportar", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Returns a quoted JSON string literal, quotes included. For example, a"b becomes "a\"b".
    ''' Nothing and DBNull both give "" (two quote characters), so the result can be placed directly
    ''' into JSON text.
    ''' </summary>
    Public Function JsonText(value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull Then
            Return JsonConvert.ToString(String.Empty)
        End If
        Return JsonConvert.ToString(CStr(value))
    End Function

    ''' <summary>
    ''' The value as text for an XML element, with &amp;, &lt;, &gt;, quotes and apostrophes escaped.
    ''' </summary>
    Public Function _xmlText(ByVal value As Object) As String
        ' Concatenating with "" turns Nothing into empty text before Escape runs.
        Return System.Security.SecurityElement.Escape("" & value)
    End Function

End Module
