' Scans shipment tracking numbers on a warehouse screen and adds one grid row per scan. Each row
' holds the matching sale order and its status timestamps, and the user can tick rows and export
' them to a semicolon-delimited text file. The KeyPress handler is the entry point. It normalizes
' the scanned text and infers a carrier and a cleaned tracking number from the text's length and
' markers, using IgnoraTextoiEnvios to strip order prefixes. It then looks the number up in
' shipping_label_info and falls back to sale_order_header when no label is found. Any exception in
' that handler ends as a message in ErrorLbl with an alarm sound, the two link labels tick or
' untick every row, and Button1 writes the header plus the ticked rows.
Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports System.IO
Public Class WarehouseOldOrders

    Private Sub WarehouseOldOrders_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Only the Enter key starts the lookup, so a scanner that ends its output with Enter triggers
    ''' one lookup per scan while ordinary keys pass through to the textbox.
    ''' </summary>
    Private Sub TxtTrackingNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try
            Dim cmd As New MySqlCommand
            Dim TrackingNumber As String = ""
            Dim Carrier As String = ""


            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                ErrorLbl.Text = ""

                ' Spaces are removed first because every later carrier rule depends on the exact
                ' length of the text.
                TrackingNumberTXT.Text = TrackingNumberTXT.Text.Replace(" ", String.Empty)
                ' Text containing any of these words, in any letter case, is dropped silently: the
                ' textbox is cleared with no message and no alarm, and no query runs.
                If TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 _
                    Or TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 _
                    Or TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 _
                    Or TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then

                    TrackingNumberTXT.Text = String.Empty
                    Exit Sub
                End If

                Dim iLen = TrackingNumberTXT.Text.Length

                If iLen = 0 Then
                    ' Throwing here sends the empty case to the catch block, which shows "Guia
                    ' invalida", plays the alarm and refocuses the textbox.
                    Throw New System.Exception("Guia invalida")
                End If

                ' The BTMKZ marker is checked before the length rules, so a text containing it is
                ' always treated as BigTicket whatever its length.
                If TrackingNumberTXT.Text.Contains("BTMKZ") Then
                    Carrier = "BigTicket"
                    TrackingNumber = TrackingNumberTXT.Text
                Else

                    ' Select Case takes the first matching Case: every text of 34 or more
                    ' characters goes to the first branch, and the other branches match exact
                    ' lengths only.
                    Select Case iLen
                        Case Is >= 34

                            ' "orden" may appear anywhere in the text and in any case; the
                            ' tracking number is then the run of digits at the end of the text.
                            If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                Carrier = "iENVIOS"
                                TrackingNumber = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                            Else
                                ' A 36-character text is used whole, with each apostrophe turned
                                ' into a hyphen, which gives the same 8-4-4-4-12 shape that the
                                ' length-32 branch builds.
                                If iLen = 36 Then
                                    TrackingNumber = TrackingNumberTXT.Text.Replace("'", "-")
                                    Carrier = "moova"
                                Else
                                    ' Any other text of 34 or more characters yields the 12
                                    ' characters at indexes 22 to 33; the minimum length of 34
                                    ' keeps this Substring in range.
                                    TrackingNumber = TrackingNumberTXT.Text.Substring(22, 12)
                                    Carrier = "Fedex"
                                End If


                            End If


                        ' For lengths 10 and 21, a text that does not start with "Orden" is kept
                        ' whole, and only the carrier label differs, by whether it starts with
                        ' "Mi".
                        Case 10, 21
                            If Not TrackingNumberTXT.Text.StartsWith("Orden", StringComparison.CurrentCultureIgnoreCase) Then
                                If TrackingNumberTXT.Text.StartsWith("Mi", StringComparison.CurrentCultureIgnoreCase) Then
                                    TrackingNumber = TrackingNumberTXT.Text
                                    Carrier = "99Min/DHL"

                                Else
                                    TrackingNumber = TrackingNumberTXT.Text
                                    Carrier = "DHL/99Min"
                                End If
                            Else
                                Carrier = "iENVIOS"
                                ' The textbox is rewritten with the trailing digits here, while
                                ' the length-34 branch changes only TrackingNumber; on success the
                                ' textbox is cleared afterwards either way.
                                TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                TrackingNumber = TrackingNumberTXT.Text

                            End If
                        Case 11, 15
                            ' InStr returns a 1-based position, so any value above 0 means "MXF"
                            ' occurs somewhere in the text.
                            If InStr(1, TrackingNumberTXT.Text, "MXF") > 0 Then
                                TrackingNumber = TrackingNumberTXT.Text
                                Carrier = "Walmart"
                            Else
                                TrackingNumber = TrackingNumberTXT.Text
                                Carrier = "MELI"
                            End If

                        Case 22
                            TrackingNumber = TrackingNumberTXT.Text
                            Carrier = "Estafeta"

                        Case 30
                            ' Three REDPACK forms all reduce to 8 characters: a 30-character text
                            ' skips its first character, a 31-character text skips two, and an
                            ' 8-character text is kept as it is.
                            TrackingNumber = TrackingNumberTXT.Text.Substring(1, 8)
                            Carrier = "REDPACK"

                        Case 31
                            TrackingNumber = TrackingNumberTXT.Text.Substring(2, 8)
                            Carrier = "REDPACK"
                        Case 8
                            TrackingNumber = TrackingNumberTXT.Text.Substring(0, 8)
                            Carrier = "REDPACK"
                        Case 5
                            TrackingNumber = TrackingNumberTXT.Text
                            Carrier = "iENVIOS"
                        Case 12, 14, 20
                            TrackingNumber = TrackingNumberTXT.Text
                            ' Lengths 12 and 14 pass through unchanged, and a 20-character text is
                            ' cut to its first 14 characters.
                            If TrackingNumber.Length > 14 Then TrackingNumber = TrackingNumber.Substring(0, 14)
                            Carrier = "PAQUETEXPRESS"
                        Case 32
                            TrackingNumber = TrackingNumberTXT.Text
                            ' Hyphens are inserted in an 8-4-4-4-12 pattern, so 32 characters
                            ' become 36, the same form the length-36 branch produces.
                            TrackingNumber = TrackingNumber.Substring(0, 8) & "-" & TrackingNumber.Substring(8, 4) & "-" & TrackingNumber.Substring(12, 4) & "-" & TrackingNumber.Substring(16, 4) & "-" & TrackingNumber.Substring(20, 12)
                            Carrier = "moova"

                        Case Else

                            ' This branch covers every length not listed above: 1 to 4, 6, 7, 9,
                            ' 13, 16 to 19, 23 to 29 and 33.
                            If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                Carrier = "iENVIOS"

                                TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                TrackingNumber = TrackingNumberTXT.Text
                            Else
                                TrackingNumber = TrackingNumberTXT.Text
                                Carrier = "Otro"

                            End If

                    End Select
                End If

                ' A tracking number of 3 characters or fewer skips the lookup entirely. No row is
                ' added, no error appears and the textbox is not cleared. For example, "Orden12"
                ' reduces to "12" and stops here.
                If Len(TrackingNumber) > 3 Then

                    'Busqueda por TrackingNumber
                    cmd.CommandText = "SELECT
	                                    sli.sale_order_id,
                                        
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 6 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_assigned,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 7 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_printed,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_packed,
                                        (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 11 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_shipped,

	                                    TIMESTAMPDIFF(HOUR,(
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = sli.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ),NOW() ) as hours_delayed

	                                    FROM
		                                    shipping_label_info as sli 
                                    WHERE
                                        sli.date_created >=(DATE_SUB(CURDATE(), INTERVAL 15 DAY))
	                                    AND sli.tracking_number = @tracking_number"
                    ' The query above only considers labels created in the last 15 days. Each
                    ' correlated subquery takes the newest sale_order_tracking date for one status
                    ' id (6, 7, 2 and 11, aliased as assigned, printed, packed and shipped).
                    ' hours_delayed counts whole hours from the newest status-2 entry to NOW() and
                    ' is NULL when that entry is missing.
                    cmd.Parameters.AddWithValue("@tracking_number", TrackingNumber)


                    ' Only Tables(0) of the returned data set is read here and below.
                    Dim res = ModelMain._GetDataSet(cmd, "info_datatable")
                    Dim iCount = res.Tables(0).Rows.Count
                    ' With no recent label row, the order header table is searched instead, using
                    ' its own date window.
                    If Not iCount > 0 Then
                        Dim cmd_soh As New MySqlCommand
                        cmd_soh.CommandText = "SELECT
	                                    soh.sale_order_id,
                                        soh.carrier_shipping_status,
	                                    soh.date_add,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 6 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_assigned,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 7 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_printed,
	                                    (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_packed,
                                        (
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 11 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ) AS date_shipped,

	                                    TIMESTAMPDIFF(HOUR,(
	                                    SELECT
		                                    xt.date_created 
	                                    FROM
		                                    sale_order_tracking AS xt 
	                                    WHERE
		                                    xt.sale_order_id = soh.sale_order_id 
		                                    AND xt.sale_order_status_id = 2 
	                                    ORDER BY
		                                    xt.date_created DESC 
		                                    LIMIT 1 
	                                    ),NOW() ) as hours_delayed,
                                        pk.batch,
	                                    pk.adittional_batch
	                                    FROM
		                                    sale_order_header AS soh
                                       INNER JOIN picking_list as pk on pk.sale_order_id = soh.sale_order_id
                                    WHERE
	                                    (soh.tracking_number = @tracking_number or soh.shipping_id_number = @tracking_number) 
											and soh.date_add >=(DATE_SUB(CURDATE(), INTERVAL 10 day));"
                        ' The fallback matches either tracking_number or shipping_id_number within
                        ' the last 10 days. Its inner join drops orders that have no picking_list
                        ' row, and when several picking rows exist only the first returned row is
                        ' used.
                        cmd_soh.Parameters.AddWithValue("@tracking_number", TrackingNumber)

                        Dim result As DataSet = ModelMain._GetDataSet(cmd_soh, "info2_dataset")
                        Dim scount2 = result.Tables(0).Rows.Count
                        If Not scount2 > 0 Then
                            ' A miss in both tables reaches the catch block, which shows "Guia no
                            ' encontrada" and sounds the alarm.
                            Throw New Exception("Guia no encontrada")
                        End If
                        'Validar que la guia no este cargada
                        For Each row As DataGridViewRow In DataGridView1.Rows

                            ' A repeat scan is rejected by comparing against the tracking_number
                            ' cell of every grid row; this check runs after the queries, so a
                            ' duplicate still costs the database round trips.
                            If row.Cells("tracking_number").Value = TrackingNumber Then
                                Throw New Exception("Guia capturada previamente")
                            End If

                        Next
                        ' Dim array(11) creates 12 elements, filled in grid column order. The
                        ' Boolean False is stored as the string "False", so the new row starts
                        ' unticked for export. pk.batch is selected but never copied.
                        Dim array(11) As String

                        array(0) = False
                        array(1) = TrackingNumber
                        array(2) = result.Tables(0).Rows(0).Item("sale_order_id").ToString
                        array(3) = result.Tables(0).Rows(0).Item("hours_delayed").ToString
                        array(4) = Carrier
                        array(5) = result.Tables(0).Rows(0).Item("date_add").ToString
                        array(6) = result.Tables(0).Rows(0).Item("date_assigned").ToString
                        array(7) = result.Tables(0).Rows(0).Item("date_printed").ToString
                        array(8) = result.Tables(0).Rows(0).Item("date_packed").ToString
                        array(9) = result.Tables(0).Rows(0).Item("date_shipped").ToString
                        array(10) = result.Tables(0).Rows(0).Item("carrier_shipping_status").ToString
                        array(11) = result.Tables(0).Rows(0).Item("adittional_batch").ToString


                        DataGridView1.Rows.Add(array)
                        TrackingNumberTXT.Text = ""
                        TrackingNumberTXT.Focus()


                    Else
                        ' A label row was found, so this second query fetches order-level fields
                        ' by the sale_order_id of the first label row. If it returns no row,
                        ' Rows(0) below throws and the catch block reports the message.
                        Dim cmd_soh As New MySqlCommand
                        cmd_soh.CommandText = "SELECT    
                                                soh.carrier_shipping_status, 
                                                soh.date_add,
                                                soh.sale_order_id,
                                                pk.batch,
	                                            pk.adittional_batch,
	                                            pk.date_created as 'date_picking'
                                              FROM sale_order_header AS soh 
                                              INNER JOIN picking_list as pk on pk.sale_order_id = soh.sale_order_id
                                              WHERE soh.sale_order_id = @sale_order_id;"
                        cmd_soh.Parameters.AddWithValue("@sale_order_id", res.Tables(0).Rows(0).Item("sale_order_id"))
                        Dim resultsale As DataSet = ModelMain._GetDataSet(cmd_soh, "sale_info")
                        'Validar que la guia no este cargada
                        For Each row As DataGridViewRow In DataGridView1.Rows

                            If row.Cells("tracking_number").Value = TrackingNumber Then
                                Throw New Exception("Guia capturada previamente")
                            End If

                        Next
                        Dim array(11) As String

                        ' The timestamps and hours_delayed come from the label query, while
                        ' date_add, carrier status and additional batch come from the order query.
                        array(0) = False
                        array(1) = TrackingNumber
                        array(2) = res.Tables(0).Rows(0).Item("sale_order_id").ToString
                        array(3) = res.Tables(0).Rows(0).Item("hours_delayed").ToString
                        array(4) = Carrier
                        array(5) = resultsale.Tables(0).Rows(0).Item("date_add").ToString
                        array(6) = res.Tables(0).Rows(0).Item("date_assigned").ToString
                        array(7) = res.Tables(0).Rows(0).Item("date_printed").ToString
                        array(8) = res.Tables(0).Rows(0).Item("date_packed").ToString
                        array(9) = res.Tables(0).Rows(0).Item("date_shipped").ToString
                        array(10) = resultsale.Tables(0).Rows(0).Item("carrier_shipping_status").ToString
                        array(11) = resultsale.Tables(0).Rows(0).Item("adittional_batch").ToString


                        DataGridView1.Rows.Add(array)
                        TrackingNumberTXT.Text = ""
                        TrackingNumberTXT.Focus()
                    End If

                End If
            End If

        Catch ex As Exception
            ' Background mode starts the sound and returns immediately, so the message and refocus
            ' below are not delayed.
            My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)

            ErrorLbl.Text = ex.Message
            TrackingNumberTXT.Text = ""
            TrackingNumberTXT.Focus()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Returns the characters after the last non-numeric character of codigo, that is, its trailing
    ''' run of digits.
    ''' </summary>
    Private Function IgnoraTextoiEnvios(codigo As String) As String

        Dim i As Byte
        ' The scan walks backward from the end and stops at the first non-digit. For "Orden12345"
        ' it stops at index 4 ('n'), and the function returns "12345".
        For n As Integer = codigo.Length - 1 To 0 Step -1
            If Not IsNumeric(codigo.Chars(n)) Then
                i = CByte(n)
                Exit For
            End If
        Next

        ' i + 1 moves past the non-numeric character so it is not included in the result.
        Return codigo.Substring(i + 1)

    End Function

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Sets the chk cell of every row to True, which marks all rows for the export in
        ' Button1_Click.
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Clears chk on every row, so Button1_Click would then write only the header line.
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The time is read once so the file name reflects a single moment even if writing takes a
        ' while.
        Dim FechaExportacion As Date = Date.Now
        Dim Ruta As String = "C:\MerchantExport"

        ' CreateDirectory also creates any missing parent folders, and the check makes a repeat
        ' export reuse the folder.
        If Not Directory.Exists(Ruta) Then
            Directory.CreateDirectory(Ruta)
        End If
        ' The name is the date and time down to the second, padded, e.g. 3 May 2024 10:07:09 gives
        ' "delayed_20240503100709.txt". CreateText overwrites an existing file of that name.
        Dim Archivo As StreamWriter = File.CreateText(Ruta & "\delayed_" & FechaExportacion.ToString("yyyyMMddHHmmss") & ".txt")
        Dim Column As Integer

        Dim Delimitador As String = ";"

        ' Column indexes run from 0 to Count - 1, and MaxColumns keeps that last index for both
        ' the header loop and the row loop.
        Column = DataGridView1.Columns.Count - 1

        Dim Registro As String = ""
        Dim MaxColumns As Integer

        Dim Valor As String

        MaxColumns = Column

        For Column = 0 To MaxColumns
            ' The header uses each column's Name, with semicolons stripped so a name cannot split
            ' into two fields, and the IIf leaves no trailing delimiter. For example, columns A, B
            ' and C give "A;B;C".
            Registro += Replace(DataGridView1.Columns(Column).Name, Delimitador, "") & IIf(Column < MaxColumns, Delimitador, "")
        Next

        Archivo.WriteLine(Registro)

        For Fila As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The first cell's value is converted to Boolean. A scanned row holds the string
            ' "False", which converts to False, while rows ticked by LinkLabel1 or by the user
            ' hold True and are written.
            If DataGridView1.Rows(Fila).Cells(0).Value Then
                Registro = ""

                For Column = 0 To MaxColumns
                    ' Empty cells, whether DBNull or Nothing, are written as NA so every record
                    ' keeps the same number of fields.
                    If IsDBNull(DataGridView1.Rows(Fila).Cells(Column).Value) Or IsNothing(DataGridView1.Rows(Fila).Cells(Column).Value) Then
                        Registro += Replace("NA", Delimitador, "") & IIf(Column < MaxColumns, Delimitador, "")
                    Else
                        Valor = DataGridView1.Rows(Fila).Cells(Column).Value.ToString
                        ' Carriage returns and line feeds are removed so each grid row stays on
                        ' one line of the file.
                        Valor = Valor.Replace(vbCr, "")
                        Valor = Valor.Replace(vbLf, "")
                        ' Semicolons inside a value are deleted rather than escaped, so a value
                        ' such as "a;b" is written as "ab".
                        Registro += Replace(Valor, Delimitador, "") & IIf(Column < MaxColumns, Delimitador, "")
                    End If

                Next

                Archivo.WriteLine(Registro)
            End If
        Next

        ' Close flushes the buffered text to disk, and it must run before the folder is opened or
        ' the file may still be incomplete.
        Archivo.Close()
        MsgBox("Se exporto correctamente")

        ' Starting a folder path through the shell opens it in a file browser window so the user
        ' can find the new file.
        Process.Start("C:\MerchantExport")
    End Sub
End Class
