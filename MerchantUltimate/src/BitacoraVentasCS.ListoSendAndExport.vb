' Handles three button actions on the sales log form. The first imports an Excel sheet and hands
' it to clsImportaExcel for AF. The second sends the checked grid rows to LISTO: either as one
' consolidated request, logged per order in autofactura_request, or row by row through
' NoConsolidado_LISTO. The third exports the checked rows as one invoicing row in an .xlsx file.
' The send and the export select rows only by the "chk" cell of DataGridView1. The send writes its
' outcome to the grid of WarehouseDeliveryOrderListLog and then shows that form.
Imports System.IO
Imports System.Net
Imports MerchantBLLWinForm
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector
Imports Newtonsoft.Json

Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Lets the user pick an .xls or .xlsx file and checks it with VerificaExcel. It asks for a
    ''' sheet number only when the returned count is above 1, then sends that file and sheet with
    ''' EnviaAF.
    ''' </summary>
    Private Sub cmdImportarAF_Click(sender As Object, e As EventArgs) Handles cmdImportarAF.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Title = "Seleccione el archivo Excel a importar"
            ofd.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"
            If ofd.ShowDialog = DialogResult.OK Then
                Dim clsimp As New clsImportaExcel
                ' When VerificaExcel returns 0 or 1, that value goes to EnviaAF unchanged, with no
                ' prompt.
                Dim hojaNum As Byte = clsimp.VerificaExcel(ofd.FileName)
                If hojaNum > 1 Then
                    ' InputBox returns a String, which is converted to Byte here. Text that is not
                    ' a whole number from 0 to 255 raises an exception that the Catch below
                    ' handles, so nothing is sent.
                    hojaNum = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If
                clsimp.EnviaAF(ofd.FileName, hojaNum)
                RadMessageBox.Show("Archivo enviado a AF correctamente.", "Archivo enviado", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If
        Catch ex As Exception
            ' Any failure in the dialog, the sheet check or the send ends here, and only the
            ' exception message is shown.
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then reads the endpoint value and the user's sales_reinvoicing flag.
    ''' When the flag is 1, Yes builds a consolidated request, No sends per line and Cancel stops.
    ''' For any other flag value the per-line path always runs.
    ''' </summary>
    Private Sub BtnEnviarListo_Click(sender As Object, e As EventArgs) Handles BtnEnviarListo.Click
        Dim lineas As String
        Dim dr As System.Data.DataRow
        Dim strOrderID, strCategory, strItemName As String
        Dim intcustomerID As Integer
        Dim mensaje As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If mensaje = DialogResult.No Then
            Exit Sub
        End If
        Dim command As New MySqlCommand
        command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_MERCADOTAUTOFACTURA';"
        ' The endpoint value and the same command object are only passed on to
        ' NoConsolidado_LISTO. The consolidated branch below does not use them.
        lineas = _execScalar(command)
        ' The sales_reinvoicing flag is read from the first row of the first table of ds_userinfo.
        dr = ds_userinfo.Tables(0).Rows(0)
        If dr("sales_reinvoicing") = 1 Then
            Select Case RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Case DialogResult.Yes
                    'construimos el string de pedidos
                    Dim merchReferencesForAF As String = ""
                    Dim strOnReference As String = ""
                    Dim itemstock As String = ""
                    Dim fieldDescripcion As String = ""
                    Dim ItemPrice As String = ""
                    Dim ItemDiscount As String = ""
                    Dim ItemQty As String = ""
                    Dim strReferenceForMessage As String = ""
                    ' Stays "0" unless the user types something else; "0" or an empty answer means
                    ' no index is added to the reference.
                    Dim indice As String = "0"
                    Dim incluirEnvio As Boolean = False
                    ' This repeats the outer test, so inside this branch it is always true, and
                    ' both the index prompt and the shipping question run on every consolidated
                    ' send.
                    If dr("sales_reinvoicing") = 1 Then
                        'solo solicita el incide de pedido si la instalacion es reinvoicing.                     
                        indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
                        ' Cancel abandons the send before any row is read, and No leaves
                        ' incluirEnvio False.
                        Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                            Case DialogResult.Yes
                                incluirEnvio = True
                            Case DialogResult.Cancel
                                Exit Sub
                        End Select
                    End If

                    ' Numbers the items[n] fields. It advances once per checked row and once more
                    ' for each shipping item, so a row with shipping takes 0 and 1 and the next
                    ' row takes 2.
                    Dim indexRow As Integer = 0

                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If CBool(row.Cells("chk").Value) = True Then
                            strOrderID = row.Cells("sale_order_id").Value
                            strReferenceForMessage = row.Cells("reference_order_number").Value
                            intcustomerID = row.Cells("customer_id").Value
                            strItemName = row.Cells("product_name").Value
                            ' Takes the 16% tax out of the tax-inclusive unit price, e.g. 116
                            ' becomes 100. The result is prefixed with its field name further
                            ' down.
                            ItemPrice = CStr(row.Cells("unit_price_tax_inc").Value / 1.16)
                            ItemQty = row.Cells("quantity").Value
                            strCategory = row.Cells("category_id").Value
                            ' A row in category "1010101" stops the whole send with its order id
                            ' shown. No insert has run yet, because inserts happen only after this
                            ' loop.
                            If strCategory = "1010101" Then
                                MsgBox("Producto en categoria generica, rectificar categoria: " & strOrderID, vbInformation, "Aviso")
                                Exit Sub
                            End If
                            Dim valorEnvio As Single
                            ' An empty or blank shipping amount counts as 0, so it never adds a
                            ' shipping item.
                            If row.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                                valorEnvio = 0
                            Else
                                valorEnvio = Single.Parse(CStr(row.Cells("shipping_amount").Value))
                            End If


                            ' Each checked row's order id is followed by "_", e.g. orders 101 and
                            ' 102 give "101_102_"; the last "_" is removed after the loop.
                            merchReferencesForAF = merchReferencesForAF & strOrderID & "_"

                            ' The row's category id is sent as the item's stock_id.
                            itemstock = "items[" & CStr(indexRow) & "][stock_id]=" & strCategory
                            ' In this branch the description joins the reference, the order id and
                            ' the URL-encoded product name with underscores.
                            If dr("sales_reinvoicing") = 1 Then
                                ' en el caso de las cancunes es necesario tener un origen y un destino de la factura, clasificado como cabecera_dsicriminador
                                fieldDescripcion = "items[" & CStr(indexRow) & "][description]=" & strReferenceForMessage & "_" & strOrderID & "_" & WebUtility.UrlEncode(strItemName)
                            Else
                                'en el caso de las facturas genericas no es necesario esa info, para aligerar la descripcion
                                fieldDescripcion = "items[" & CStr(indexRow) & "][description]=" & strReferenceForMessage & "_" & strItemName
                            End If
                            ItemPrice = "items[" & CStr(indexRow) & "][price]=" & ItemPrice
                            ItemDiscount = "items[" & CStr(indexRow) & "][discount]=0"
                            ItemQty = "items[" & CStr(indexRow) & "][qty]=" & ItemQty
                            Dim deitemEnvio, desdcripcionEnvio, precioEnvio, valordescuentoEnvio, Cantidadenvio As String
                            ' Adds a shipping item only for customer 27, when shipping was chosen
                            ' and the amount is above 0. It takes the next index, a fixed stock
                            ' id, quantity 1 and the amount without tax; e.g. shipping 116 after
                            ' item 0 becomes item 1 priced 100.
                            If intcustomerID = 27 And incluirEnvio = True And valorEnvio > 0 Then
                                indexRow = indexRow + 1
                                deitemEnvio = "items[" & CStr(indexRow) & "][stock_id]=78102205"
                                desdcripcionEnvio = "items[" & CStr(indexRow) & "][description]=envio"
                                precioEnvio = "items[" & CStr(indexRow) & "][price]=" & CStr(valorEnvio / 1.16)
                                valordescuentoEnvio = "items[" & CStr(indexRow) & "][discount]=0"
                                Cantidadenvio = "items[" & CStr(indexRow) & "][qty]=1"
                                ' Every group of fields ends with "&"; the last one is cut off
                                ' after the loop.
                                strOnReference = strOnReference & itemstock & "&" & fieldDescripcion & "&" & ItemPrice & "&" & ItemDiscount & "&" & ItemQty & "&" & deitemEnvio & "&" & desdcripcionEnvio & "&" & _
                                                                 precioEnvio & "&" & valordescuentoEnvio & "&" & Cantidadenvio & "&"
                            Else
                                strOnReference = strOnReference & itemstock & "&" & fieldDescripcion & "&" & ItemPrice & "&" & ItemDiscount & "&" & ItemQty & "&"
                            End If
                            indexRow = indexRow + 1
                        End If
                    Next
                    ' With no checked rows nothing was appended, so the send stops here before any
                    ' insert.
                    If merchReferencesForAF.Length = 0 Then
                        RadMessageBox.Show("No hay lineas seleccionadas.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
                        Exit Sub
                    End If
                    ' Drops the trailing "_" added after each order id, e.g. "101_102_" becomes
                    ' "101_102". With no checked rows the send stops before this point.
                    merchReferencesForAF = merchReferencesForAF.Substring(0, merchReferencesForAF.Length - 1)
                    Dim Referencia As String
                    ' The reference uses strReferenceForMessage, which holds the value from the
                    ' last checked row. For example, last reference "R9", orders "101_102" and
                    ' index "3" give "ref=R9_101_102_3".
                    If indice <> "0" And Len(indice) > 0 Then
                        'construimos la referencia con el indice para que en autofactura llegue esa info
                        Referencia = "ref=" & strReferenceForMessage & "_" & merchReferencesForAF & "_" & indice
                    Else
                        Referencia = "ref=" & strReferenceForMessage & "_" & merchReferencesForAF
                    End If

                    ' Removes the trailing "&", so the final request reads
                    ' "ref=...&items[0][stock_id]=...".
                    strOnReference = strOnReference.Substring(0, strOnReference.Length - 1)
                    'armamos el string de todo el request que mandaremos
                    strOnReference = Referencia + "&" + strOnReference
                    Dim cmd As New MySqlCommand
                    ' Holds the grid indexes of rows already inserted, so the Catch logs an error
                    ' row only for checked rows that have no row yet in this send.
                    Dim filasInsertadas As New List(Of Integer)
                    Try
                        ' Every checked row gets its own autofactura_request row, and all of them
                        ' carry the same full request string.
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If CBool(row.Cells("chk").Value) = True Then
                                strOrderID = row.Cells("sale_order_id").Value
                                strReferenceForMessage = row.Cells("reference_order_number").Value
                                'INSERTAMOS AUTOFACTURA_REQUEST
                                cmd.Parameters.Clear()
                                cmd.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                            "VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,'OK: ENVIADO A LISTO', NOW())"
                                cmd.Parameters.AddWithValue("@sale_order_id", strOrderID)
                                cmd.Parameters.AddWithValue("@reference_order_number", strReferenceForMessage)
                                cmd.Parameters.AddWithValue("@request_str", strOnReference)
                                ' If this insert throws, control jumps to the Catch with the rows
                                ' inserted so far recorded in filasInsertadas.
                                _InsertUpdateData(cmd)
                                filasInsertadas.Add(row.Index)
                            End If
                        Next
                        ' The log row has three cells: the joined order ids, the status and the
                        ' reference sent.
                        Dim strArr(2) As String
                        strArr(0) = merchReferencesForAF 'resumen de referencias 
                        'reporte
                        strArr(1) = "OK"
                        strArr(2) = Referencia
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(strArr)
                    Catch ex As Exception
                        'actualizando campo de respuesta
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            ' Skips rows already inserted before the failure. The rest are stored
                            ' with the exception message as their response.
                            If CBool(row.Cells("chk").Value) = True AndAlso Not filasInsertadas.Contains(row.Index) Then
                                strOrderID = row.Cells("sale_order_id").Value
                                strReferenceForMessage = row.Cells("reference_order_number").Value
                                'INSERTAMOS AUTOFACTURA_REQUEST
                                cmd.Parameters.Clear()
                                ' The command is reused, and parameters are cleared on each pass
                                ' so that this statement's extra @response_str does not pile up.
                                cmd.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) " &
                            " VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                cmd.Parameters.AddWithValue("@sale_order_id", strOrderID)
                                cmd.Parameters.AddWithValue("@reference_order_number", strReferenceForMessage)
                                cmd.Parameters.AddWithValue("@request_str", strOnReference)
                                cmd.Parameters.AddWithValue("@response_str", ex.Message)
                                _InsertUpdateData(cmd)
                            End If
                        Next
                        'reporte 
                        Dim strArr(2) As String
                        strArr(0) = merchReferencesForAF 'reporte
                        strArr(1) = "ERROR"
                        strArr(2) = ex.Message
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(strArr)
                        RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                        WarehouseDeliveryOrderListLog.Show()
                        ' Leaves after showing the error and the log, so the success message below
                        ' is skipped.
                        Exit Sub
                    End Try
                Case DialogResult.No
                    ' No in the consolidated prompt sends the rows one by one with the endpoint
                    ' value read above.
                    NoConsolidado_LISTO(lineas, command)
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        Else
            NoConsolidado_LISTO(lineas, command)
        End If
        ' Not shown after the Catch branch has logged an error.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
        ' Shows the log after either path, including an empty log from the per-line path.
        WarehouseDeliveryOrderListLog.Show()
    End Sub

    ''' <summary>
    ''' Counts the checked rows and refuses more than 1000. It builds a one-row DataTable with 15
    ''' header columns plus 10 columns per checked row, writes it as an .xlsx file into
    ''' C:\MerchantExport, then opens that folder.
    ''' </summary>
    Private Sub btnExportarListo_Click(sender As Object, e As EventArgs) Handles btnExportarListo.Click
        ' The file name uses year, month, day, hour, minute and second, each padded, e.g. March 5
        ' 2024 at 14:07:09 gives "20240305140709".
        Dim dirTemp = Date.Now
        ' The folder is created when missing, so the export works on a first run.
        Dim rutacarpeta As String = ("C:\MerchantExport")
        If Directory.Exists(rutacarpeta) = False Then
            Directory.CreateDirectory(rutacarpeta)
        End If
        Dim serie As String = ""
        ' InputBox returns an empty string on Cancel, so both Cancel and a blank answer stop the
        ' export.
        serie = InputBox("Introduce el numero de serie para generar el archivo")
        If serie.Trim = "" Then
            MsgBox("debe introducir el numero de serie")
            Exit Sub
        End If

        ' Declared outside the Try so that the Catch message can include the loop counter reached
        ' when the failure happened.
        Dim calcu As Integer = 0
        Try
            Dim nlineas As Integer = 0
            Dim filasMarcadas As New List(Of DataGridViewRow)
            'primero lo recorremos para validar que no se pueda exceder de nuestro limite esperado.
            For Each row As DataGridViewRow In DataGridView1.Rows
                If CBool(row.Cells("chk").Value) = True Then
                    nlineas = nlineas + 1
                    filasMarcadas.Add(row)
                End If
            Next
            ' 1000 rows are still allowed, which gives 15 + 10,000 columns.
            If nlineas > 1000 Then
                MsgBox("No se pueden procesar mas de 1000 registros")
                Exit Sub
            End If

            'ahora el ciclo correcto
            Dim IF_COIN As Boolean = True
            Dim archivotxt As New System.Data.DataTable
            calcu = 0
            ' IF_COIN is set to True just above, so this block always runs.
            If IF_COIN = True Then
                archivotxt.Columns.Add("Nota de crédito")
                archivotxt.Columns.Add("UUID relacionado 1")
                archivotxt.Columns.Add("Tipo CFDI relacionado")
                archivotxt.Columns.Add("X")
                archivotxt.Columns.Add("Email cliente")
                archivotxt.Columns.Add("Asunto correo")
                archivotxt.Columns.Add("RFC cliente")
                archivotxt.Columns.Add("Nombre cliente")
                archivotxt.Columns.Add("Moneda")
                archivotxt.Columns.Add("Metódo de pago")
                archivotxt.Columns.Add("Uso CFDI")
                archivotxt.Columns.Add("Régimen emisor")
                archivotxt.Columns.Add("Forma de pago N")
                archivotxt.Columns.Add("CP expedición")
                archivotxt.Columns.Add("Serie")

                ' Column names are numbered from 1 per checked row; e.g. 2 rows add "Clave 1"
                ' through "Tasa A concepto 2", 35 columns in all. The "Tratamiento A concepto  "
                ' name has two spaces, and the fill loop must use the same spelling to find it.
                For calcu = 1 To nlineas
                    archivotxt.Columns.Add("Clave " & calcu)
                    archivotxt.Columns.Add("Clave unidades " & calcu)
                    archivotxt.Columns.Add("Cantidad " & calcu)
                    archivotxt.Columns.Add("Unidades " & calcu)
                    archivotxt.Columns.Add("Descripción " & calcu)
                    archivotxt.Columns.Add("Importe unitario " & calcu)
                    archivotxt.Columns.Add("Descuento concepto " & calcu)
                    archivotxt.Columns.Add("Tratamiento A concepto  " & calcu)
                    archivotxt.Columns.Add("Tipo A concepto " & calcu)
                    archivotxt.Columns.Add("Tasa A concepto " & calcu)
                Next

                ' Only one data row is created, and every checked sale becomes a concept of that
                ' single row.
                archivotxt.Rows.Add()
                archivotxt.Rows(0)("Nota de crédito") = ""
                archivotxt.Rows(0)("UUID relacionado 1") = ""
                archivotxt.Rows(0)("Tipo CFDI relacionado") = ""
                archivotxt.Rows(0)("X") = "1"
                archivotxt.Rows(0)("Email cliente") = ""
                archivotxt.Rows(0)("Asunto correo") = ""
                ' The header cells get fixed values; only Serie comes from the user.
                archivotxt.Rows(0)("RFC cliente") = "XAXX010101000"
                archivotxt.Rows(0)("Nombre cliente") = ""
                archivotxt.Rows(0)("Moneda") = "MXN"
                archivotxt.Rows(0)("Metódo de pago") = "Intermediario pagos"
                archivotxt.Rows(0)("Uso CFDI") = "P01"
                archivotxt.Rows(0)("Régimen emisor") = "General de Ley Personas Morales"
                archivotxt.Rows(0)("Forma de pago N") = "PUE"
                archivotxt.Rows(0)("CP expedición") = "04010"
                archivotxt.Rows(0)("Serie") = serie
                Dim numLinea As Integer = 0
                ' calcu starts at 0 to index filasMarcadas, while numLinea starts at 1 to name the
                ' columns, so calcu 0 fills "Clave 1".
                For calcu = 0 To nlineas - 1
                    numLinea = calcu + 1
                    archivotxt.Rows(0)("Clave " & numLinea) = "01010101"
                    archivotxt.Rows(0)("Clave unidades " & numLinea) = "ACT"
                    archivotxt.Rows(0)("Cantidad " & numLinea) = "1"
                    archivotxt.Rows(0)("Unidades " & numLinea) = "0"
                    ' Produces descriptions such as "Venta(R9_101)" from the reference and the
                    ' order id.
                    archivotxt.Rows(0)("Descripción " & numLinea) = "Venta(" & filasMarcadas(calcu).Cells("reference_order_number").Value.ToString & "_" & filasMarcadas(calcu).Cells("sale_order_id").Value.ToString & ")"
                    ' Takes the 16% tax out of the tax-inclusive total and keeps two decimals,
                    ' e.g. 232 gives "200.00".
                    archivotxt.Rows(0)("Importe unitario " & numLinea) = (CDbl(filasMarcadas(calcu).Cells("total_price_tax_inc").Value.ToString) / 1.16).ToString("##0.00")
                    archivotxt.Rows(0)("Descuento concepto " & numLinea) = "0"
                    archivotxt.Rows(0)("Tratamiento A concepto  " & numLinea) = "Trasladado"
                    archivotxt.Rows(0)("Tipo A concepto " & numLinea) = "IVA"
                    archivotxt.Rows(0)("Tasa A concepto " & numLinea) = "0.16"
                Next
                Dim exportaa As New Exporta_dt_to_excel

                Dim res_excel As Boolean = exportaa.GeneraExcel(archivotxt, rutacarpeta & "\" & "Archivo_para_facturar_listo_" & dirTemp.ToString("yyyyMMddHHmmss") & ".xlsx")
                ' GeneraExcel reports failure by returning False, which stops the export without
                ' the success message.
                If res_excel = False Then
                    MsgBox(" Error al generar el archivo, consulta a tu area de IT")
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            ' Shows the counter value together with the message, which helps find the failing
            ' line.
            MsgBox(" Error: " & calcu.ToString & ex.Message)
            Exit Sub
        End Try

        ' Reached only when no exception was caught, since the Catch exits.
        MsgBox("Se exporto correctamente")
        ' Opens the export folder in the shell so the new file can be seen.
        System.Diagnostics.Process.Start("C:\MerchantExport")

    End Sub

End Class
