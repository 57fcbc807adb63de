' Runs a scanning screen that collects tracking numbers into one shipment manifest batch per truck
' load. On load it creates a batch id, asks for the operator and plates, and fills the carrier and
' warehouse lists. Each Enter in the tracking box turns the scan into a tracking number using
' rules for the selected carrier. Duplicates and alerted numbers go to the side grid; accepted
' numbers are saved and added to the main grid. Closing the batch prints and stamps it, exports a
' CSV, runs a stored procedure on a background thread, and starts a new batch, while BatchTxt
' holds the batch id that scanning, closing and deleting all read.
Imports System.IO
Imports MySqlConnector
Imports Telerik.WinControls


Public Class WarehouseEmbarque

    ''' <summary>
    ''' Both flags are filled from m_configuration rows during Load; their text values are converted
    ''' to Integer on assignment.
    ''' </summary>
    Dim validaEstatus As Integer
    Dim validaEstatusMultiguia As Integer

    Private Sub WarehouseEmbarque_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Seeds the generator from the system timer so each form instance gets a different batch
        ' number.
        Randomize()
        ' Rnd is in [0,1), so the value ranges from 1 to 100000; for example Rnd = 0.04216 gives
        ' Int(4216.6 + 1) = 4217.
        Dim Batch As Integer = Int((100000 * Rnd()) + 1)

        ' The batch id is that random number followed by the current date as eight yyyyMMdd
        ' digits, so the same number on another day gives a different id.
        BatchTxt.Text = Batch & String.Format("{0:yyyyMMdd}", Date.Now.AddDays(0))


        TrackingNumberTXT.Focus()


        Dim operadoCapturado As String = ""
        ' A blank answer becomes "XXX", the placeholder that the close-batch handler checks to
        ' prompt again.
        operadoCapturado = InputBox("Introduce nombre del operador")
        If operadoCapturado.Trim() = "" Then
            operadoCapturado = "XXX"
        End If
        OperatorNameTxt.Text = operadoCapturado

        Dim unidadCapturado As String = ""
        unidadCapturado = InputBox("Introduce placas de unidad")
        If unidadCapturado.Trim() = "" Then
            unidadCapturado = "XXX"
        End If
        PlacasUnidadTxt.Text = unidadCapturado


        Dim sqlDs As DataSet
        Dim sqlCmd As New MySqlCommand
        Dim sqlCmd2 As New MySqlCommand
        Dim sqlCmd3 As New MySqlCommand

        'GET CARRIER LIST
        sqlCmd.CommandText = "SELECT carrier_id,carrier_name FROM carrier WHERE active = 1 order by carrier_name;"
        sqlDs = ModelMain._GetDataSet(sqlCmd, "ds_list")
        With CarrierListCB
            .DataSource = sqlDs.Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            ' No carrier is preselected, so SelectedValue stays Nothing until the user picks one,
            ' and scans are rejected with "Seleccione Paqueteria".
            .SelectedIndex = -1
        End With

        'GET WAREHOUSE LIST
        If ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 Then
            sqlCmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1;"
        Else
            sqlCmd.CommandText = "select warehouse_id, reference from warehouse where warehouse_id = " & ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") & ";"
        End If
        Dim sqlDsWarehouse As DataSet = ModelMain._GetDataSet(sqlCmd, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = sqlDsWarehouse.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        sqlCmd2.CommandText = "SELECT value FROM m_configuration WHERE name = 'VALIDA_ESTATUS_EMBARQUE' ;"
        Dim validaEstatusds As DataSet = ModelMain._GetDataSet(sqlCmd2, "ds_config")
        ' Rows(0) requires the configuration row to exist; if it is missing, Load raises an
        ' exception.
        validaEstatus = validaEstatusds.Tables(0).Rows(0)("value").ToString()

        sqlCmd3.CommandText = "SELECT value FROM m_configuration WHERE name = 'VALIDA_ESTATUS_EMBARQUE_MULTIGUIA' ;"
        Dim validaEstatusMultiguiads As DataSet = ModelMain._GetDataSet(sqlCmd3, "ds_config_2")
        validaEstatusMultiguia = validaEstatusMultiguiads.Tables(0).Rows(0)("value").ToString()

    End Sub

    ''' <summary>
    ''' Handles each keystroke but acts only on Enter, which barcode scanners usually send after the
    ''' code. The flow is: validate the selections, normalize the scan by carrier, check for
    ''' duplicates, check alerts, then save. Every thrown message ends in the Catch below, which
    ''' sounds an alarm, shows the message and clears the box.
    ''' </summary>
    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try
            Dim tracking_number As String
            Dim batch As String = BatchTxt.Text
            ' An empty selection becomes carrier 0; otherwise the selected value's text is
            ' converted to Integer.
            Dim carrier_id As Integer = If(CarrierListCB.SelectedValue = Nothing, 0, CarrierListCB.SelectedValue.ToString)
            Dim warehouse_id As Integer = WarehouseIdCB.SelectedValue.ToString


            If e.KeyChar = Convert.ToChar(Keys.Return) Then

                ' For every carrier except 18, scans containing any of these label words are
                ' dropped silently, with no alarm and no message, before any validation runs.
                If carrier_id <> 18 Then
                    If TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                        TrackingNumberTXT.Text = String.Empty
                        Exit Sub
                    End If
                End If
                ' Clears the previous message only after the silent keyword filter, so a dropped
                ' scan keeps whatever error was last shown.
                ErrorLbl.Text = ""
                If String.IsNullOrEmpty(carrier_id) OrElse carrier_id = 0 Then Throw New Exception("Seleccione Paqueteria")
                If warehouse_id = 0 Then Throw New Exception("Seleccione Almacen")
                'ValidaciOn de Guia 
                Select Case carrier_id
                    Case 1 'FedEx
                        ' Only 11- and 34-character scans are accepted; a 34-character scan keeps
                        ' characters 22 to 33, its last 12.
                        If TrackingNumberTXT.Text.Length <> 34 And TrackingNumberTXT.Text.Length <> 11 Then
                            Throw New Exception("Guia Invalida")
                        End If

                        If TrackingNumberTXT.Text.Length = 11 Then
                            tracking_number = TrackingNumberTXT.Text
                        Else
                            tracking_number = TrackingNumberTXT.Text.Substring(22, 12)
                        End If
                        Exit Select
                    Case 7 'Multipack
                        ' The checks run in order: an exact 22-character scan is used whole, a
                        ' scan over 150 characters keeps its first 22, and any other scan
                        ' containing "||||" keeps the text before the first "||||".
                        If TrackingNumberTXT.Text.Length = 22 Then
                            tracking_number = TrackingNumberTXT.Text
                        ElseIf TrackingNumberTXT.Text.Length > 150 Then
                            tracking_number = TrackingNumberTXT.Text.Substring(0, 22)
                        ElseIf TrackingNumberTXT.Text.Contains("||||") Then

                            tracking_number = TrackingNumberTXT.Text

                            tracking_number = tracking_number.Split(New String() {"||||"}, StringSplitOptions.None)(0)

                        Else
                            Throw New Exception("Guia Invalida")
                        End If
                        Exit Select
                    Case 5 'Senda
                        If TrackingNumberTXT.Text.Length <> 10 And TrackingNumberTXT.Text.Length <> 21 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                        Exit Select
                    Case 6
                        ' A 30-character scan keeps characters 1 to 8, skipping one leading
                        ' character; a 31-character scan keeps characters 2 to 9; an 8-character
                        ' scan is used whole.
                        If TrackingNumberTXT.Text.Length = 30 Then
                            tracking_number = TrackingNumberTXT.Text.Substring(1, 8)
                        ElseIf TrackingNumberTXT.Text.Length = 31 Then
                            tracking_number = TrackingNumberTXT.Text.Substring(2, 8)
                        ElseIf TrackingNumberTXT.Text.Length = 8 Then
                            tracking_number = TrackingNumberTXT.Text.Substring(0, 8)
                        Else
                            Throw New Exception("Guia Invalida")
                        End If
                        Exit Select

                    Case 15
                        If TrackingNumberTXT.Text.Length <> 11 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                        Exit Select

                    Case 13 'DHL
                        ' Accepts lengths 11, 14 and 20; a 20-character scan is cut to its first
                        ' 14 characters, both in the box and in the stored value, and then
                        ' upper-cased.
                        If TrackingNumberTXT.Text.Length <> 11 And TrackingNumberTXT.Text.Length <> 14 And TrackingNumberTXT.Text.Length <> 20 Then
                            Throw New Exception("Guia Invalida")
                        End If

                        If TrackingNumberTXT.Text.Length > 14 Then
                            TrackingNumberTXT.Text = TrackingNumberTXT.Text.Substring(0, 14)
                        End If
                        tracking_number = TrackingNumberTXT.Text.ToUpper
                        Exit Select
                    Case 18 'UPS
                        ' When the scan contains "orden", it is split on single spaces and the
                        ' third token is used. A scan with fewer than three tokens raises an index
                        ' error, whose message the Catch shows.
                        If Not TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                            Dim arrCode39() As String = TrackingNumberTXT.Text.Split(" ")
                            TrackingNumberTXT.Text = arrCode39(2)
                            If Len(TrackingNumberTXT.Text) < 3 Then
                                Throw New Exception("Guia Invalida")
                            Else
                                tracking_number = TrackingNumberTXT.Text
                            End If
                        End If
                        'Otra validacion
                        If Len(TrackingNumberTXT.Text.Trim()) = 5 Then
                            TrackingNumberTXT.Text = TrackingNumberTXT.Text.Trim()
                            If Len(TrackingNumberTXT.Text) < 3 Then
                                Throw New Exception("Guia Invalida")
                            Else
                                tracking_number = TrackingNumberTXT.Text
                            End If
                        End If
                        If tracking_number Is Nothing Then
                            Throw New Exception("Guia Invalida")
                        End If
                        Exit Select
                    Case 42 'WEBI
                        ' Apostrophes become hyphens. The five substrings cover positions 0 to 35
                        ' back to back, so the concatenation rebuilds the full 36 characters, and
                        ' every other length is rejected.
                        If TrackingNumberTXT.Text.Length = 36 Then
                            tracking_number = TrackingNumberTXT.Text
                            tracking_number = TrackingNumberTXT.Text.Replace("'", "-")
                            tracking_number = tracking_number.Substring(0, 8) & tracking_number.Substring(8, 4) &
                                              tracking_number.Substring(12, 4) & tracking_number.Substring(16, 4) & tracking_number.Substring(20, 16)
                        Else
                            If TrackingNumberTXT.Text.Length = 36 Then
                                tracking_number = TrackingNumberTXT.Text.Replace("'", "-")
                            Else
                                Throw New Exception("Guia Invalida")
                            End If
                        End If
                        Exit Select
                    Case 28 'Vint
                        If TrackingNumberTXT.Text.Length = 36 Then
                            tracking_number = TrackingNumberTXT.Text
                            tracking_number = TrackingNumberTXT.Text.Replace("'", "-")
                            tracking_number = tracking_number.Substring(0, 8) & tracking_number.Substring(8, 4) &
                                              tracking_number.Substring(12, 4) & tracking_number.Substring(16, 4) & tracking_number.Substring(20, 16)
                        Else
                            If TrackingNumberTXT.Text.Length = 36 Then
                                tracking_number = TrackingNumberTXT.Text.Replace("'", "-")
                            Else
                                Throw New Exception("Guia Invalida")
                            End If
                        End If
                        Exit Select

                    Case 55
                        ' Any scan of at least 17 characters is accepted with every "!%" pair
                        ' removed, so the stored number can be shorter than the scan.
                        If Not TrackingNumberTXT.Text.Length < 17 Then
                            tracking_number = TrackingNumberTXT.Text
                            tracking_number = TrackingNumberTXT.Text.Replace("!%", "")
                        Else
                            Throw New Exception("Guia Invalida")
                        End If

                        Exit Select
                    Case 27
                        ' The scan must be exactly 25 characters; spaces are then removed, so the
                        ' stored value may be shorter than 25.
                        If TrackingNumberTXT.Text.Length = 25 Then
                            tracking_number = TrackingNumberTXT.Text
                            tracking_number = TrackingNumberTXT.Text.Replace(" ", "")
                        Else
                            Throw New Exception("Guia Invalida")
                        End If
                        Exit Select
                    Case Else
                        ' Carriers without a specific rule accept any scan longer than 5
                        ' characters unchanged.
                        If TrackingNumberTXT.Text.Length <= 5 Then
                            Throw New Exception("Guia Invalida")
                        End If
                        tracking_number = TrackingNumberTXT.Text
                End Select

                ' A number already in shipment_manifest, in any batch, is listed in the side grid
                ' as DUPLICADA with a different alarm sound from the Catch, and is neither saved
                ' nor counted.
                If _validTrackingNumber(tracking_number) = False Then

                    My.Computer.Audio.Play(My.Resources.IndustrialAlarm,
                                AudioPlayMode.Background)

                    Dim tracking_number_status(1) As String
                    tracking_number_status(0) = tracking_number
                    tracking_number_status(1) = "DUPLICADA"

                    DataGridView2.Rows.Add(tracking_number_status)
                    ErrorLbl.Text = "La guia esta duplicada"
                    TrackingNumberTXT.Text = ""
                    TrackingNumberTXT.Focus()
                    Exit Sub

                End If

                ' Returns "0" when no active alert exists; any other value is the alert reason,
                ' shown in the side grid and in the error label.
                Dim errorBuscador As String = _searchAlert(tracking_number)

                ' _searchAlert has already cleared the alert, so scanning the same number again
                ' passes this check and it is added to the manifest.
                If errorBuscador <> "0" Then
                    My.Computer.Audio.Play(My.Resources.IndustrialAlarm,
                                    AudioPlayMode.Background)

                    Dim tracking_number_status(1) As String
                    tracking_number_status(0) = tracking_number
                    tracking_number_status(1) = errorBuscador

                    DataGridView2.Rows.Add(tracking_number_status)
                    ErrorLbl.Text = errorBuscador
                    TrackingNumberTXT.Text = ""
                    TrackingNumberTXT.Focus()
                    Exit Sub
                End If
                Dim operador As String = OperatorNameTxt.Text
                Dim placas As String = PlacasUnidadTxt.Text
                Dim tracking_numberSinAgrupamiento(0) As String
                tracking_numberSinAgrupamiento(0) = tracking_number
                ' The main grid gets a single-cell row holding the number; the count shown below
                ' is taken from this grid, not from the database.
                DataGridView1.Rows.Add(tracking_numberSinAgrupamiento)
                ' Saves the accepted number with the current batch id, operator and plates as they
                ' stand at scan time; closing the batch later overwrites operator and plates for
                ' the whole batch.
                ModelWarehouse._addShipmentManifest(tracking_number, carrier_id, warehouse_id, batch, operador, placas)
                _getTotalShipmentManifest()
                TrackingNumberTXT.Text = ""
                TrackingNumberTXT.Focus()
            End If

        Catch ex As Exception
            My.Computer.Audio.Play(My.Resources.SmokeAlarm,
                                AudioPlayMode.Background)
            ErrorLbl.Text = ex.Message
            TrackingNumberTXT.Text = ""
            TrackingNumberTXT.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when shipment_manifest already holds at least one row with this tracking
    ''' number in any batch, and True when the count is zero.
    ''' </summary>
    Private Function _validTrackingNumber(tracking_number)
        Dim sqlCmd As New MySqlCommand
        sqlCmd.CommandText = "SELECT COUNT(id) FROM shipment_manifest WHERE tracking_number = @tracking_number"
        sqlCmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        Dim ValInt As Integer = ModelMain._execScalar(sqlCmd)


        If ValInt > "0" Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Looks up active alerts (alert = 1) for the number and returns "0" when there are none.
    ''' Otherwise it marks every alert row for that number as found, with the time and the user id
    ''' read from the parent form's label. It then returns the first row's reason; the lookup is
    ''' read before the update, so the reason is still available.
    ''' </summary>
    Private Function _searchAlert(tracking_number)
        Dim sqlCon As New MerchantBLLWPF.Modelos.clsConexion
        Dim sqlCmd As New MySqlCommand
        Dim sqlDtaAlerts As DataTable = sqlCon.TraeDataTable("SELECT alert_reason FROM sale_order_alert WHERE tracking_number = @tracking_number and alert = 1;", New MySqlParameter() {New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
        If sqlDtaAlerts.Rows.Count = 0 Then Return "0"

        sqlCmd.CommandText = "UPDATE sale_order_alert SET alert = 0, date_found = NOW(), user_id_found = '" & Integer.Parse(MDIParent1.UserID_lbl.Text) & "' WHERE tracking_number = @tracking_number;"
        sqlCmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        ModelMain._InsertUpdateData(sqlCmd)

        Return sqlDtaAlerts.Rows(0)("alert_reason")

    End Function

    ''' <summary>
    ''' Returns True when the number is not yet in the manifest. For carrier 6 a repeat is allowed
    ''' while manifest rows stay below the label count. For example, 3 labels with 2 manifest rows
    ''' gives 2 &lt;= 2, so True; a third manifest row gives False. Any other carrier with an
    ''' existing row returns False.
    ''' </summary>
    Private Function _validTrackingNumberMultiguia(tracking_number, carrier_id)

        Dim sqlCmd As New MySqlCommand
        Dim sqlCmd2 As New MySqlCommand



        sqlCmd.CommandText = "SELECT COUNT(id) FROM shipment_manifest WHERE tracking_number = @tracking_number"
        sqlCmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        Dim ValInt As Integer = ModelMain._execScalar(sqlCmd)


        If ValInt > "0" Then

            If carrier_id = 6 Then


                ' Counts the shipping labels printed for this number, limited by a creation-date
                ' filter, to find how many pieces share the tracking number.
                sqlCmd2.CommandText = "SELECT COUNT(tracking_number) FROM shipping_label_info WHERE tracking_number = @tracking_number and date_created>='2022-01-01'"
                sqlCmd2.Parameters.AddWithValue("@tracking_number", tracking_number)
                Dim multipiezas As Integer = ModelMain._execScalar(sqlCmd2)

                If ValInt <= (multipiezas - 1) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns True when the tracking number belongs to an order with a cancelled, closed or
    ''' refunded shipping status, or with sale_order_status_id 5, and returns False if the query
    ''' throws.
    ''' </summary>
    Private Function _esta_cancelado(tracking_number, carrier_id) As Boolean
        Dim result As Boolean
        Dim sqlSelectCmd As New MySqlCommand
        Dim DS As DataSet
        result = False

        Try
            ' Carrier 13 matches only on the label's tracking number, with no age limit. Other
            ' carriers also match the order's tracking_number or shipping_id_number, limited to
            ' orders added in the last 120 days.
            If carrier_id = 13 Then
                sqlSelectCmd.CommandText = "SELECT
                                 sli.sale_order_id,
                                 sli.tracking_number,
                                 soh.shipping_status,
                                 sale_order_status_id 
                                FROM
                                 shipping_label_info AS sli
                                 INNER JOIN sale_order_header AS soh ON soh.sale_order_id = sli.sale_order_id 
                                WHERE
                                 sli.tracking_number = @tracking_number 
                                 AND (
                                  shipping_status = 'CANCELED' 
                                  OR shipping_status = 'canceled' 
                                  OR shipping_status = 'cancelled' 
                                  OR shipping_status = 'CLOSED' 
                                  OR shipping_status = 'REFUNDED' 
                                 OR sale_order_status_id = 5 )"

            Else
                sqlSelectCmd.CommandText = "SELECT
                                        soh.sale_order_id 
                                        FROM
                                        sale_order_header AS soh
                                        LEFT  JOIN shipping_label_info AS slf ON soh.sale_order_id = slf.sale_order_id 
                                        WHERE
                                        (slf.tracking_number = @tracking_number OR soh.tracking_number = @tracking_number OR soh.shipping_id_number = @tracking_number) 
                                        AND (
                                        soh.shipping_status = 'CANCELED' 
                                        OR soh.shipping_status = 'canceled' 
                                        OR soh.shipping_status = 'cancelled' 
                                        OR soh.shipping_status = 'CLOSED' 
                                        OR soh.shipping_status = 'REFUNDED' 
                                        OR soh.sale_order_status_id = 5 
                                        ) 
                                        AND soh.date_add > DATE_SUB( NOW(), INTERVAL 120 DAY )
                                        GROUP BY soh.sale_order_id;"
            End If
            sqlSelectCmd.Parameters.AddWithValue("@tracking_number", tracking_number)

            DS = ModelMain._GetDataSet(sqlSelectCmd, "ds_orderlist")
            Dim resul As Integer = DS.Tables(0).Rows.Count
            ' Si hay resultados es porque esta cancelado
            If resul <> 0 Then
                result = True
                Return result
            End If

        Catch ex As Exception
            result = result
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Checks labels of recently cancelled multi-label orders (flagged multiguia and added in the
    ''' last 30 days) whose tracking number contains the scanned text anywhere. The first scalar
    ''' value is compared with zero, and any exception leaves the result False.
    ''' </summary>
    Private Function _esta_cancelado_multiguia(tracking_number, carrier_id) As Boolean
        Dim result As Boolean
        Dim sqlSelectCmd As New MySqlCommand
        result = False

        Try
            sqlSelectCmd.CommandText = "Select tracking_number from shipping_label_info
                                 where sale_order_id in
                                       (select sale_order_id
                                        From sale_order_header
                                        Where (
                                                    shipping_status = 'CANCELED'
                                                Or shipping_status = 'canceled'
                                                Or shipping_status = 'cancelled'
                                                Or shipping_status = 'CLOSED'
                                                Or shipping_status = 'REFUNDED'
                                                Or sale_order_status_id = 5
                                            )
                                          And (multiguia_flag>0 Or multiguia_warranty_flag>0)
                                         And date_add > DATE_SUB(NOW(), INTERVAL 30 DAY)
                                        ) And tracking_number Like CONCAT('%', @tracking_number, '%');"
            sqlSelectCmd.Parameters.AddWithValue("@tracking_number", tracking_number)


            Dim resul As Integer = ModelMain._execScalar(sqlSelectCmd)
            ' Si hay resultados es porque esta cancelado
            If resul <> "0" Then
                result = True
                Return result
            End If

        Catch ex As Exception
            result = result
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Closes the current batch after confirmation. It prints it, stamps the printed time, operator
    ''' and plates on every row of the batch, exports the grid to CSV, optionally emails, then hands
    ''' the batch to a background procedure and starts a fresh batch.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim dialogResult = RadMessageBox.Show("¿Esta seguro que desea cerrar este EMBARQUE?", "Aviso", MessageBoxButtons.YesNo)
        If dialogResult = Windows.Forms.DialogResult.Yes Then
            Dim sqlCmd As New MySqlCommand
            Dim batch As String = BatchTxt.Text
            Dim carrier_name As String
            Dim operador As String
            Dim placas As String
            Dim almacen As String


            Dim sqlDs As DataSet
            Dim sqlMail As New MerchantBLLWPF.Modelos.clsSendMail
            Dim batch_line As String


            ' Checks the carrier combo's display text rather than its value, so the name used for
            ' printing and the mail condition comes from the same text.
            If String.IsNullOrEmpty(CarrierListCB.Text) OrElse CarrierListCB.Text = "0" Then
                MsgBox("Seleccione la paqueteria", vbCritical)
                Exit Sub
            End If
            carrier_name = CarrierListCB.Text
            operador = OperatorNameTxt.Text
            placas = PlacasUnidadTxt.Text
            almacen = WarehouseIdCB.Text

            ' The "XXX" placeholder from Load gets one more prompt; a blank answer keeps "XXX",
            ' and the batch closes anyway.
            If operador = "XXX" Then
                operador = InputBox("Ahora que ya cerraste el batch, ya deberias saber el nombre del operador no crees?")
                If operador.Trim() = "" Then
                    operador = "XXX"
                End If
            End If

            If placas = "XXX" Then
                placas = InputBox("Lo mismo para las placas...")
                If placas.Trim() = "" Then
                    placas = "XXX"
                End If
            End If

            ' The inner joins drop any manifest row whose carrier, warehouse or user is not found,
            ' so such rows are left out of the printed manifest while the update below still
            ' stamps them.
            sqlCmd.CommandText = "SELECT
            a.tracking_number,
            a.carrier_id,
            b.carrier_name,
            a.batch,
            c.reference,
            d.user_name,
            a.date_created,
            a.date_printed
            FROM
            shipment_manifest AS a
            INNER JOIN carrier AS b ON a.carrier_id = b.carrier_id
            INNER JOIN warehouse AS c ON a.warehouse_id = c.warehouse_id
            INNER JOIN `user` AS d ON a.user_id = d.user_id WHERE a.batch = '" & batch & "';"
            sqlDs = ModelMain._GetDataSet(sqlCmd, "batch_ds")

            ModelWarehouse._printShipmentManifest(carrier_name, batch, sqlDs)

            ' Stamps every row of the batch, including rows saved before this dialog; deleted rows
            ' are already gone from the table.
            sqlCmd.CommandText = "UPDATE shipment_manifest SET date_printed = NOW(), operator_name = @operador, placas_unidad = @placas WHERE batch = '" & batch & "';"
            sqlCmd.Parameters.AddWithValue("@operador", operador)
            sqlCmd.Parameters.AddWithValue("@placas", placas)
            ModelMain._InsertUpdateData(sqlCmd)

            batch_line = String.Empty

            ' The CSV is built from the main grid, not from the database; each header and each
            ' cell is followed by a comma, so every line ends with a trailing comma.
            For Each column As DataGridViewColumn In DataGridView1.Columns
                batch_line += column.HeaderText & ","
            Next
            batch_line += vbCrLf

            For Each row As DataGridViewRow In DataGridView1.Rows
                For Each cell As DataGridViewCell In row.Cells
                    ' Commas inside values become semicolons so a value cannot split into extra
                    ' CSV columns.
                    batch_line += Convert.ToString(cell.Value).Replace(",", ";") & ","
                Next

                batch_line += vbCrLf
            Next

            Dim carpeta As String = "C:\MerchantExport\"
            ' The export folder must already exist, because WriteAllText does not create
            ' directories; the file name carries the batch id, so each batch gets its own file.
            System.IO.File.WriteAllText(carpeta + "manifiesto_" & batch & ".csv", batch_line)

            ' The notification email is sent only when the carrier's display name matches this
            ' exact text.
            If carrier_name = "CASTORES" Then
                sqlMail.Sendmail("Manifiesto: " & batch & " - " & almacen, MDIParent1.UserID_lbl.Text, batch)
            End If

            ' batch and carrier_name are locals captured before _restart replaces BatchTxt, so the
            ' thread syncs the batch that was just closed.
            Dim thrSave As New System.Threading.Thread(Sub() _syncManifest(batch, carrier_name))
            thrSave.Start()

            _restart()
        End If
    End Sub

    ''' <summary>
    ''' Calls the SP_ShipmentManifest stored procedure for one batch and carrier; it runs on the
    ''' thread started at close and reports nothing back to the form.
    ''' </summary>
    Private Sub _syncManifest(ByVal batch, carrier_name)
        Dim sqlCmd As New MySqlCommand

        sqlCmd.CommandText = "CALL SP_ShipmentManifest('" & batch & "', '" & carrier_name & "')"

        'Ejecutar el comando para insertar al almacen
        ModelMain._InsertUpdateData(sqlCmd)
    End Sub

    ''' <summary>
    ''' The total is the main grid's row count, so it reflects what was scanned in this session
    ''' rather than what is in the database.
    ''' </summary>
    Private Sub _getTotalShipmentManifest()
        DataGridView1.Refresh()

        TotalCountTXT.Text = DataGridView1.Rows.Count
    End Sub
    ''' <summary>
    ''' Starts a new batch in the same form: it clears the count, the grids and the error label and
    ''' draws a new batch id the same way Load does, while keeping the operator, plates, carrier and
    ''' warehouse.
    ''' </summary>
    Private Sub _restart()
        TotalCountTXT.Text = "0"
        DataGridView1.Rows.Clear()
        ErrorLbl.Text = ""

        Randomize()
        Dim Batch As Integer = Int((100000 * Rnd()) + 1)

        BatchTxt.Text = Batch & String.Format("{0:yyyyMMdd}", Date.Now.AddDays(0))

        ' The data source is unbound first, since a grid bound to a data source does not allow
        ' Rows.Clear.
        DataGridView2.DataSource = Nothing
        DataGridView2.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Runs before a row leaves the main grid. No cancels the deletion; Yes requires a reason,
    ''' copies the matching manifest rows into the log table, and then deletes them from the
    ''' manifest.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        Dim dialogResult = RadMessageBox.Show("¿Desea eliminar esta linea?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        If dialogResult = Windows.Forms.DialogResult.No Then
            Try
                e.Cancel = True
            Catch ex As Exception

            End Try


        ElseIf dialogResult = Windows.Forms.DialogResult.Yes Then
            Dim sqlCmd As New MySqlCommand
            Dim sqlCmd2 As New MySqlCommand
            Dim User_ID As Integer = Integer.Parse(MDIParent1.UserID_lbl.Text)
            Dim motivo As String
            Dim tracking_number As String
            Dim batch As String

            ' InputBox returns an empty string when cancelled, so cancelling counts as giving no
            ' reason and the row is kept.
            motivo = InputBox("Escriba motivo para eliminar", "Motivo")

            If motivo.Length > 0 Then
                ' Apostrophes are stripped from the reason before it is passed as a parameter.
                motivo = motivo.Replace("'", "")
                ' Reads the cell by the column name "tracking_number", so the main grid's column
                ' must have that name.
                tracking_number = e.Row.Cells("tracking_number").Value
                batch = BatchTxt.Text
                ' Copies the full manifest row plus user id, time and reason, so the log table's
                ' columns must be the manifest's columns followed by these three. The copy runs
                ' before the delete, so the logged row still exists.
                sqlCmd2.CommandText = "insert shipment_manifest_bitacora select *, " & User_ID & ", now(), @motivo" &
                    " FROM shipment_manifest WHERE tracking_number = @tracking_number AND batch = @batch;"
                sqlCmd2.Parameters.AddWithValue("@motivo", motivo)
                sqlCmd2.Parameters.AddWithValue("@tracking_number", tracking_number)
                sqlCmd2.Parameters.AddWithValue("@batch", batch)
                ModelMain._InsertUpdateData(sqlCmd2)

                ' Deletion is limited to the current batch, so the same number in an older batch
                ' is left alone.
                sqlCmd.CommandText = "DELETE FROM shipment_manifest WHERE tracking_number = @tracking_number" &
                        " AND batch = @batch;"
                sqlCmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                sqlCmd.Parameters.AddWithValue("@batch", batch)
                ModelMain._InsertUpdateData(sqlCmd)

                ' Here the row is still in the grid, so this count is one too high until
                ' UserDeletedRow recounts.
                _getTotalShipmentManifest()
                TrackingNumberTXT.Focus()
            Else
                MsgBox("Debe capturar el motivo, No se elimino ningun registro", vbInformation, "Aviso")
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Recounts after the row has actually left the grid, which corrects the total set during the
    ''' deleting event.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow

        _getTotalShipmentManifest()
    End Sub

    ''' <summary>
    ''' Clears only the side grid of rejected scans; the main grid and the count are left alone.
    ''' </summary>
    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles RadButton1.Click
        DataGridView2.Rows.Clear()
    End Sub
End Class
