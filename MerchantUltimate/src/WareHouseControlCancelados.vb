' Drives a Windows Forms screen where an operator receives the items of cancelled shipments into a
' warehouse batch. On load the form creates a batch code, reads a day window from configuration
' and binds the user and warehouse lists. A tracking-number scan is normalized by its length and
' content, checked for a cancelled status and expanded, with kits split into their components,
' into dgvControlcancelados. Each item barcode scan copies the matching expected row into
' dgvBatchCancelados, and the finish link clears both grids for the next tracking number. Saving
' validates the selections and quantities, writes one header for the batch and one detail per row
' of dgvControlcancelados, then exports a PDF. The batch code, the normalized tracking number and
' the day window are form-level state shared by these handlers, so the load handler must run
' before any scan.
Imports System.Data.Common
Imports System.Data.OleDb
Imports iTextSharp.text.pdf
Imports MerchantBLLWinForm
Imports MerchantBLLWinForm.AccessData
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports MerchantUltimate.Presentation
Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.Data.CompositeFilterDescriptor
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export.FilterConverters

Public Class WareHouseControlCancelados
    Public ds_userinfo As DataSet
    ''' <summary>
    ''' The buttons, the reply and the two strings below are used together by the finish link when
    ''' it asks to confirm ending a tracking number with nothing scanned.
    ''' </summary>
    Dim buttons As MessageBoxButtons = MessageBoxButtons.YesNo
    Dim result As DialogResult
    Dim message As String = "Aún quedan items por ingresar, la información de la guia se gaurdará incompleta, desea continuar?"
    Dim caption As String = "Advertencia"
    Public UserId As String
    Public UserName As String
    Private fecha As String = ""
    Private var_codebar As String
    Public qty As String = ""
    Public pallet As String = String.Empty
    Public recibio As String = ""
    Public batch As String = String.Empty
    Private row() As String
    Private idcosto As Integer
    ''' <summary>
    ''' These class-level fields have no As clause, so they are typed Object and their members are
    ''' reached by late binding. One header instance and one detail instance are reused and
    ''' overwritten on every save.
    ''' </summary>
    Dim pallet_Header = New MerchantBLLWinForm.Models.Pallet_Header
    Dim pallet_Detail = New MerchantBLLWinForm.Models.Pallet_Detail
    Public dtUsers As DataTable
    Public dtWarehouse As DataTable
    Private dtProduct As DataTable
    ''' <summary>
    ''' Day window loaded from m_configuration at form load. It limits how far back the item lookup
    ''' and the tracking-number check search.
    ''' </summary>
    Dim dias_validaciones_empaque As Integer
    Dim ContRows As Integer
    Dim ContItems As Integer
    Dim CantColumns As Integer
    Public P_quantity As String = ""
    Public id_product As String = ""
    Public SellersSKU As String = ""
    Public name_product As String = ""
    Public quantity_P As String = ""
    Public unidades As String = ""
    Public _barcode As String = ""
    Public sale_order_id_detail As String = ""
    ''' <summary>
    ''' Normalized tracking number from the last accepted scan. It is the key for the status and
    ''' item lookups and becomes the first column of each row added to dgvBatchCancelados.
    ''' </summary>
    Private var_tracking_number As String
    ''' <summary>
    ''' Data access object reused for the user list, the batch uniqueness check, the header and
    ''' detail saves and the supplier lookup per barcode.
    ''' </summary>
    Public piaspiras As New AD_ControlPiasPiras

    Private Sub WareHouseControlCancelados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any failure here, including a missing configuration row, is shown in a message box, and
        ' the form stays open with whatever was set up before the error.
        Try
            Dim cmd As New MySqlCommand

            ItemTxt.Enabled = False
            TrackingNumberTXT.Focus()
            chkCart.Checked = False
            chkCart.Enabled = False
            chkKit.Checked = False
            chkKit.Enabled = False
            chkNormal.Checked = False
            chkNormal.Checked = False
            chkNormal.Enabled = False
            chkMultiguia.Checked = False
            chkMultiguia.Enabled = False
            lnkTerminar.Visible = False


            Dim ds_config As DataSet
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'DIAS_VALIDACIONES_EMPAQUE' ;"
            ds_config = _GetDataSet(cmd, "ds_config")
            ' The value is read as text and converted implicitly to Integer. A non-numeric value
            ' or an empty result table throws into the Catch below.
            dias_validaciones_empaque = ds_config.Tables(0).Rows(0)("value").ToString()

            'Agrega Chek header de la grilla
            Dim chk As New RadCheckBox()
            chk.Size = New Size(15, 15)
            chk.BackColor = Color.Transparent
            chk.Padding = New Padding(0)
            chk.Margin = New Padding(0)
            chk.Text = ""

            Dim chkColumn As New DataGridViewCheckBoxColumn()
            chkColumn.HeaderText = "Seleccionar"
            chkColumn.Width = 30
            chkColumn.Name = "checkBoxColumn"
            ' Inserted at index 0, ahead of the designer columns, which is why every row later
            ' added to this grid begins with a False check value.
            dgvControlcancelados.Columns.Insert(0, chkColumn)

            Dim cConexion As New clsConexion
            Dim cn As New AD_WarehouseControlCancelados

            txtbatchControl.Enabled = False
            Dim batchrand As Integer = 0
            Dim random As New Random()
            ' Random.Next excludes its upper bound, so the prefix is a five-digit number from
            ' 10000 to 99998. Followed by the eight-digit yyyyMMdd date, the batch code is always
            ' 13 characters.
            batchrand = random.Next(10000, 99999)
            txtbatchControl.Text = batchrand & DateTime.Now.ToString("yyyyMMdd")
            TrackingNumberTXT.Focus()
            ' Both fields get the same code. batch is what the save writes into the header and
            ' what GuardarHeader checks for uniqueness.
            pallet = txtbatchControl.Text
            batch = txtbatchControl.Text

            ' Obtener usuarios
            dtUsers = piaspiras.GetUsers()
            cmbUsers.DataSource = dtUsers
            cmbUsers.ValueMember = "user_id"
            cmbUsers.DisplayMember = "user_name"
            ' Index 0 is refused by GuardarDetail, so leaving either combo at its first entry
            ' blocks the save.
            cmbUsers.SelectedIndex = 0

            'Obtener Almacen
            dtWarehouse = cn.GetWareHouse()
            ' Binding can raise SelectedValueChanged while SelectedValue is still the DataRowView,
            ' before ValueMember is set. LoadUsers ignores that text, so users are reloaded only
            ' once a carrier_id value is selected.
            WarehouseIdCB.DataSource = dtWarehouse
            WarehouseIdCB.ValueMember = "carrier_id"
            WarehouseIdCB.DisplayMember = "carrier_name"
            WarehouseIdCB.SelectedIndex = 0

        Catch ex As Exception
            RadMessageBox.ShowInTaskbar = True
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    Private Sub _getTotalShipmentManifest()
        Dim cont = 0
        For Each row As DataGridViewRow In dgvControlcancelados.Rows
            If row.Cells(5).Value.ToString <> "" Then
                cont += Convert.ToInt32(row.Cells(5).Value.ToString)
            Else
                cont = 1
            End If
        Next
        TotalCountTXT.Text = cont.ToString("N0")
    End Sub

    'Funcion que se activa con enter del numero de guia
    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try
            ' Only the Return key triggers processing; other keys just type into the box.
            If e.KeyChar = Convert.ToChar(Keys.Return) Then
                ' The expected-item grid is emptied before validation, so a rejected scan leaves
                ' it empty rather than showing the previous tracking number's items.
                dgvControlcancelados.Rows.Clear()
                Dim sn_Carrier As String
                Dim cartItemCount As Integer
                Dim is_kit As Integer
                Dim act_piezas As Integer = 0
                Dim count_item As Integer = 0
                Dim dt2 As DataTable
                Dim cn As New AD_WarehouseControlCancelados
                Dim DSSalesCancelado As DataTable
                ' Spaces are removed first so the length rules below count only the scanned
                ' characters.
                TrackingNumberTXT.Text = TrackingNumberTXT.Text.Replace(" ", String.Empty)
                ' A scan containing any of these words, in any letter case, is discarded without
                ' an error, and the box is cleared for the next scan.
                If TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 Or
             TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 Or
             TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or
             TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or
             TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    TrackingNumberTXT.Text = String.Empty
                    Return
                End If
                Dim length As Integer = TrackingNumberTXT.Text.Length
                ' Anything shorter than 8 characters is rejected through the Catch, which sounds
                ' the alarm.
                If length = 0 Or length < 8 Then Throw New Exception("Guia invalida")
                ' This marker is checked before the length rules and keeps the whole text,
                ' whatever its length.
                If TrackingNumberTXT.Text.Contains("BTMKZ") Then
                    sn_Carrier = "BigTicket"
                    var_tracking_number = TrackingNumberTXT.Text
                Else
                    ' The carrier and the stored form of the number follow from the length after
                    ' spaces are removed. Lengths not listed fall to Case Else.
                    Select Case length
                        Case Is >= 34
                            ' From 34 characters up, text containing orden is reduced to its
                            ' trailing digits by IgnoraTextoiEnvios.
                            If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                sn_Carrier = "iENVIOS"
                                var_tracking_number = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                            Else

                                ' Exactly 36 characters keeps the text with apostrophes turned
                                ' into hyphens. The 32-character case below produces the same
                                ' hyphenated 36-character shape.
                                If length = 36 Then ' Es un tracking number moova
                                    var_tracking_number = TrackingNumberTXT.Text.Replace("'", "-")
                                    sn_Carrier = "moova"
                                Else
                                    ' Any other length from 34 up keeps the 12 characters starting
                                    ' at index 22. For a 34-character scan that is its last 12
                                    ' characters; for a 40-character scan it is characters 23 to
                                    ' 34.
                                    var_tracking_number = TrackingNumberTXT.Text.Substring(22, 12)
                                    sn_Carrier = "Fedex"
                                End If
                            End If
                        Case 10, 21 ' Tracking number en formato larga
                            ' Lengths 10 and 21 keep the whole text unless it starts with Orden.
                            ' In that case the text box itself is rewritten with the trailing
                            ' digits.
                            If TrackingNumberTXT.Text.StartsWith("Orden", StringComparison.CurrentCultureIgnoreCase) = False Then
                                var_tracking_number = TrackingNumberTXT.Text
                                sn_Carrier = "99Min"
                            Else
                                sn_Carrier = "iENVIOS"
                                TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                var_tracking_number = TrackingNumberTXT.Text
                            End If
                        Case 11
                            ' InStr is 1-based and returns 0 when the substring is absent, so any
                            ' position above 0 means MXF was found.
                            If InStr(1, TrackingNumberTXT.Text, "MXF") > 0 Then 'biene de walmart
                                var_tracking_number = TrackingNumberTXT.Text
                                sn_Carrier = "Walmart"
                            Else
                                var_tracking_number = TrackingNumberTXT.Text
                                sn_Carrier = "MELI"
                            End If

                        Case 22
                            var_tracking_number = TrackingNumberTXT.Text
                            sn_Carrier = "Estafeta"
                        Case 30 'Redpack
                            ' For 30 characters the 8 characters at indexes 1 to 8 are kept. For
                            ' 31 characters the window moves one place, to indexes 2 to 9.
                            var_tracking_number = TrackingNumberTXT.Text.Substring(1, 8)
                            sn_Carrier = "REDPACK"
                        Case 31 'Redpack
                            var_tracking_number = TrackingNumberTXT.Text.Substring(2, 8)
                            sn_Carrier = "REDPACK"
                        Case 8
                            ' With a length of exactly 8, this substring is the whole text.
                            var_tracking_number = TrackingNumberTXT.Text.Substring(0, 8)
                            sn_Carrier = "REDPACK"
                        Case 12, 14, 20 'Paquete Express
                            var_tracking_number = TrackingNumberTXT.Text
                            ' Of the three lengths, only 20 is longer than 14, so only
                            ' 20-character scans are cut to their first 14 characters.
                            If var_tracking_number.Length > 14 Then
                                var_tracking_number = var_tracking_number.Substring(0, 14)
                            End If
                            sn_Carrier = "PAQUETEXPRESS"
                        Case 32 'Moova

                            var_tracking_number = TrackingNumberTXT.Text
                            ' The 32 characters are split 8-4-4-4-12 with hyphens between the
                            ' groups. For example, 0123456789abcdef0123456789abcdef becomes
                            ' 01234567-89ab-cdef-0123-456789abcdef.
                            var_tracking_number = var_tracking_number.Substring(0, 8) & "-" & var_tracking_number.Substring(8, 4) & "-" & var_tracking_number.Substring(12, 4) & "-" & var_tracking_number.Substring(16, 4) & "-" & var_tracking_number.Substring(20, 12)
                            sn_Carrier = "moova"
                        Case Else
                            ' The remaining lengths (9, 13, 15 to 19, 23 to 29 and 33) keep the
                            ' text, except that any containing orden is trimmed to its trailing
                            ' digits.
                            If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                sn_Carrier = "iENVIOS"
                                TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                var_tracking_number = TrackingNumberTXT.Text
                            Else
                                var_tracking_number = TrackingNumberTXT.Text
                                sn_Carrier = "Otro"
                            End If
                    End Select
                End If

                'Valida que la guia este cancelada
                DSSalesCancelado = cn.ValidaStatusCancelado(var_tracking_number)

                ' No status row means the number is unknown, which is reported as an error.
                If DSSalesCancelado.Rows.Count <= 0 Then
                    Throw New Exception("No se encontró información de la guia, verifique.")
                End If

                ' Column 3 holds the numeric status and column 4 the shipping state text. The
                ' status text is converted implicitly to Integer.
                Dim sale_order_status_id As Integer = DSSalesCancelado.Rows(0)(3).ToString
                Dim estado_guia As String = DSSalesCancelado.Rows(0)(4).ToString
                ' The status must equal 5, or the state must be one of these exact spellings. The
                ' comparison is case-sensitive, so a value such as Canceled does not pass.
                If sale_order_status_id = "5" Or estado_guia = "CANCELED" Or estado_guia = "canceled" Or estado_guia = "cancelled" Or estado_guia = "CLOSED" Or estado_guia = "REFUNDED" Then

                    ' The first lookup uses the configured day window. Its rows carry order-level
                    ' columns, such as multiguia_flag, that the fallback rows do not.
                    dt2 = cn._loadCartItems(var_tracking_number, dias_validaciones_empaque)

                    cartItemCount = dt2.Rows.Count
                    lblGuiatext.Text = var_tracking_number

                    If cartItemCount = 0 Then
                        ' Fallback lookup without the day window. If it also returns no rows,
                        ' Rows(0) on the next line throws and the Catch sounds the alarm.
                        dt2 = cn._loadCartItemsII(var_tracking_number)
                        cartItemCount = dt2.Rows.Count
                        is_kit = dt2.Rows(0)("is_kit")
                        If is_kit = 1 Then
                            chkKit.Checked = True
                            Dim kit_items As DataSet
                            ' A kit is shown as its component products, fetched for the first
                            ' row's product_id, so only that first row is expanded.
                            kit_items = ModelWarehouse._getKitItems(dt2.Rows(0)("product_id"))
                            For Each row As DataRow In kit_items.Tables(0).Rows
                                id_product = row("product_id")
                                SellersSKU = row("seller_sku")
                                name_product = row("product_name")
                                quantity_P = row("P_quantity")
                                ' Units are the component quantity times the ordered quantity; for
                                ' example, 2 per kit and 3 kits give 6. The grid, however, shows
                                ' the per-kit quantity_P.
                                unidades = row("P_quantity") * dt2.Rows(0)("quantity")
                                _barcode = row("codebar")
                                ' Every component row carries the first row's #SO value as its
                                ' detail id.
                                sale_order_id_detail = dt2.Rows(0)("#SO")
                                dgvControlcancelados.Rows.Add(False, id_product, SellersSKU, name_product, quantity_P, _barcode, sale_order_id_detail)
                                count_item = count_item + 1
                                act_piezas += (row("P_quantity") * dt2.Rows(0)("quantity"))
                            Next
                        Else
                            ' A non-empty shipping_id_number marks the order as a cart and is
                            ' shown in CarrierNameLbl.
                            If dt2.Rows(0)("shipping_id_number") <> "" Then
                                chkCart.Checked = True
                                CarrierNameLbl.Text = dt2.Rows(0)("shipping_id_number")
                            End If

                            For Each row As DataRow In dt2.Rows
                                id_product = row("product_id")
                                SellersSKU = row("seller_sku")
                                name_product = row("product_name")
                                quantity_P = row("P_quantity")
                                ' The fallback query exposes the order quantity as Cantidad,
                                ' unlike the primary query's quantity column.
                                unidades = row("P_quantity") * dt2.Rows(0)("Cantidad")
                                _barcode = row("codebar")
                                sale_order_id_detail = dt2.Rows(0)("#SO")

                                dgvControlcancelados.Rows.Add(False, id_product, SellersSKU, name_product, quantity_P, _barcode, sale_order_id_detail)
                                count_item = count_item + 1
                                act_piezas = act_piezas + row("quantity")
                            Next

                        End If

                    Else
                        ' Order-level values are read from the first row. The status and state
                        ' read below overwrite the values already checked above.
                        Dim reference_order_number As String = dt2.Rows(0)("reference_order_number")
                        Dim tracking_number_exception As String = dt2.Rows(0)("tracking_number_exception")
                        Dim multiguia_flag As Integer = dt2.Rows(0)("multiguia_flag")
                        Dim avoid_packing_count As Integer = dt2.Rows(0)("avoid_packing_count")
                        Dim customer_name As String = dt2.Rows(0)("customer_name")
                        Dim customer_id As Integer = dt2.Rows(0)("customer_id")
                        is_kit = dt2.Rows(0)("is_kit")
                        sale_order_status_id = dt2.Rows(0)("sale_order_detail_status_id")
                        estado_guia = If(IsDBNull(dt2.Rows(0)("shipping_status")), "", dt2.Rows(0)("shipping_status"))
                        If is_kit = 1 Then

                            Dim kit_items As DataSet
                            kit_items = ModelWarehouse._getKitItems(dt2.Rows(0)("product_id"))
                            chkKit.Checked = True
                            For Each row As DataRow In kit_items.Tables(0).Rows
                                id_product = row("product_id")
                                SellersSKU = row("seller_sku")
                                name_product = row("product_name")
                                quantity_P = row("P_quantity")
                                unidades = row("P_quantity") * dt2.Rows(0)("quantity")
                                _barcode = row("codebar")
                                sale_order_id_detail = dt2.Rows(0)("sale_order_detail_id")

                                dgvControlcancelados.Rows.Add(False, id_product, SellersSKU, name_product, quantity_P, _barcode, sale_order_id_detail)
                                count_item = count_item + 1
                                act_piezas += (row("P_quantity") * dt2.Rows(0)("quantity"))
                            Next
                        Else
                            If dt2.Rows(0)("shipping_id_number") <> "" Then
                                chkCart.Checked = True
                                CarrierNameLbl.Text = dt2.Rows(0)("shipping_id_number")
                            End If

                            For Each row As DataRow In dt2.Rows
                                id_product = row("product_id")
                                SellersSKU = row("seller_sku")
                                name_product = row("product_name")
                                ' In this path the grid's quantity column takes the row's own
                                ' quantity rather than P_quantity.
                                quantity_P = row("quantity")
                                unidades = row("quantity") * dt2.Rows(0)("quantity")
                                _barcode = row("codebar")
                                sale_order_id_detail = dt2.Rows(0)("sale_order_detail_id")

                                dgvControlcancelados.Rows.Add(False, id_product, SellersSKU, name_product, quantity_P, _barcode, sale_order_id_detail)
                                count_item = count_item + 1
                                act_piezas = act_piezas + row("quantity")
                            Next
                        End If

                        ' The item count in the group title is updated only on this path.
                        GroupBox2.Text = "Total Items: " & count_item

                        TrackingNumberTXT.Text = ""
                        TrackingNumberTXT.Enabled = False
                        ItemTxt.Enabled = True
                        ItemTxt.Focus()

                    End If
                Else
                    Throw New Exception("La guia no está cancelada")
                End If

                ' Both successful paths end here. Tracking input is locked and item scanning is
                ' enabled until the finish link resets the form.
                TrackingNumberTXT.Text = ""
                TrackingNumberTXT.Enabled = False
                ItemTxt.Enabled = True
                ItemTxt.Focus()
                lnkTerminar.Visible = True
            End If

        Catch ex As Exception
            ' Background play returns immediately, so the alarm sounds while the message box is
            ' open. The tracking box stays enabled for a rescan because it is disabled only after
            ' success.
            My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            TrackingNumberTXT.Text = ""
            TrackingNumberTXT.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the new header key, or 0 when the batch code already exists or any save step throws.
    ''' GuardarDetail treats 0 as failure and writes no details.
    ''' </summary>
    Public Function GuardarHeader(_Header As MerchantBLLWinForm.Models.Pallet_Header) As System.Int64

        Dim pk_header As Int64 = 0
        Dim batch_exist As New DataTable
        Dim errorMsg As String = ""
        Try
            ' A batch code may be stored only once. Clearing the form with lnkLimpiar generates
            ' the new code needed for the next save.
            batch_exist = piaspiras.ValidaBatch(_Header.Batch)
            If batch_exist.Rows.Count > 0 Then
                errorMsg = "Ya existe información almacenada con el batch: " & _Header.Batch & " ,verifique."
                Throw New Exception(errorMsg)
            End If
            pk_header = piaspiras.SaveHeader(_Header)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(errorMsg)
            Return 0
        End Try
        Return pk_header

    End Function
    ''' <summary>
    ''' Validates the form, saves one header and one detail per row of dgvControlcancelados, then
    ''' exports the grid to PDF. Every failure is shown in a message box, and the returned text is
    ''' non-empty only when the grid had no rows.
    ''' </summary>
    Public Function GuardarDetail(_Detail As MerchantBLLWinForm.Models.Pallet_Detail) As String
        Dim cConexion As New clsConexion
        Dim cn As New AD_WarehouseControlCancelados
        Dim Def_msg As String = ""
        Dim myDataSet As New DataSet
        Dim Detail_row As DataRow

        ' In-memory copy of the saved details, filled row by row alongside the database writes.
        ' The PDF export does not receive it; it reads the grid directly.
        Dim ExportaComoExcel = New DataTable("Detalle")
        Dim CreaDTColumnaDetalle As DataColumn = ExportaComoExcel.Columns.Add("Fecha")

        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("CodeBar")
        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("SKU")
        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("seller_sku")
        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("Proveedor")
        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("Cantidad")
        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("CostoUnitario")
        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("CostoTotal")
        CreaDTColumnaDetalle = ExportaComoExcel.Columns.Add("item")
        myDataSet.Tables.Add(ExportaComoExcel)
        Dim status As String = String.Empty

        Try
            If dgvControlcancelados.Rows.Count > 0 Then

                ' Index 0 of both combos is refused, so a user and a warehouse beyond the first
                ' entry must be chosen.
                If cmbUsers.SelectedIndex = 0 Then
                    Throw New Exception("Debe especificar el nombre de la persona que recibe.")
                End If

                If WarehouseIdCB.SelectedIndex = 0 Then
                    Throw New Exception("Debe especificar el almacen.")
                End If
                ' Se llena la cabecera.

                pallet_Header.Fecha_Recepcion = Convert.ToString(DateTime.Now)
                ' The header uses the form's current batch code. The receiving date set just above
                ' is the current time as text in the current culture's format.
                pallet_Header.Batch = batch
                pallet_Header.IdPalletType = 3
                status = "CANCELADOS"
                pallet_Header.userId_Entrega = Convert.ToInt32(UserId)
                pallet_Header.UserName_Recibe = Convert.ToString(cmbUsers.SelectedItem)
                pallet_Header.warehouse_id = Convert.ToInt32(WarehouseIdCB.SelectedValue)

                ' Every quantity is checked before anything is written, so an empty or 0 quantity
                ' aborts the save with no header stored.
                For Each row As DataGridViewRow In dgvControlcancelados.Rows
                    pallet_Detail.Codebar = Convert.ToString(row.Cells("CodeBar").Value)
                    pallet_Detail.Cantidad = row.Cells("quantity").Value.ToString()

                    If pallet_Detail.Cantidad = "" OrElse pallet_Detail.Cantidad = "0" Then
                        Throw New Exception("El campo cantidad del código " & pallet_Detail.Codebar & " no puede ser 0.")
                    End If
                Next

                ' The header is saved once. Its key is kept on the shared detail object and used
                ' by every detail saved below.
                pallet_Detail.IdPalletHeader = GuardarHeader(pallet_Header)

                If pallet_Detail.IdPalletHeader > 0 Then
                    ' Rows come from dgvControlcancelados, the list loaded for the tracking
                    ' number, not from the scanned rows in dgvBatchCancelados.
                    For Each row As DataGridViewRow In dgvControlcancelados.Rows
                        pallet_Detail.Codebar = Convert.ToString(row.Cells("CodeBar").Value)
                        pallet_Detail.Sku = row.Cells("product_id").Value.ToString()
                        pallet_Detail.Seller_sku = row.Cells("seller_sku").Value.ToString()
                        ' The supplier comes from the first row matching the barcode. If the
                        ' lookup returns no rows, Rows(0) throws and the loop stops with the
                        ' header and earlier details already saved.
                        pallet_Detail.Proveedor = piaspiras.GetInfoProduct(pallet_Detail.Codebar).Rows(0)("supplier_id")
                        pallet_Detail.Cantidad = row.Cells("quantity").Value.ToString()
                        pallet_Detail.Item = row.Cells("product_name").Value.ToString()
                        ' The same detail object is overwritten and saved on each pass, so each
                        ' save carries only the values set in this iteration.
                        piaspiras.SaveDetail(pallet_Detail)

                        Detail_row = ExportaComoExcel.NewRow()
                        Detail_row("Fecha") = DateTime.Now
                        Detail_row("CodeBar") = pallet_Detail.Codebar
                        Detail_row("SKU") = pallet_Detail.Sku
                        Detail_row("seller_sku") = pallet_Detail.Seller_sku
                        Detail_row("Proveedor") = pallet_Detail.Proveedor
                        Detail_row("Cantidad") = pallet_Detail.Cantidad
                        Detail_row("item") = pallet_Detail.Item
                        myDataSet.Tables("Detalle").Rows.Add(Detail_row)
                    Next

                    System.Windows.Forms.MessageBox.Show("La información se guardo correctammente.",
                                                   "Información",
                                                   System.Windows.Forms.MessageBoxButtons.OK,
                                                   System.Windows.Forms.MessageBoxIcon.Information)
                    ' The PDF is produced after the confirmation and uses the grid, the receiving
                    ' user name and the fixed CANCELADOS status.
                    cn.ExportPDF(batch, dgvControlcancelados, pallet_Header.UserName_Recibe, status)
                End If

            Else
                'No hay nada en la lista
                Def_msg = "Aún no hay datos para procesar."
                Throw New Exception(Def_msg)
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return Def_msg
    End Function

    ''' <summary>
    ''' The shared pallet_Detail is passed, so the parameter and the field that GuardarDetail fills
    ''' are the same object.
    ''' </summary>
    Private Sub BtnGuardarPallet_Click(sender As Object, e As EventArgs) Handles BtnGuardarPallet.Click

        'Guardar en la base de datos.
        GuardarDetail(pallet_Detail)
    End Sub

    ''' <summary>
    ''' Each warehouse change reloads the user combo with the users of that warehouse, replacing the
    ''' list loaded at form start.
    ''' </summary>
    Private Sub WarehouseIdCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles WarehouseIdCB.SelectedValueChanged
        ' Obtener usuarios
        LoadUsers()

    End Sub

    Private Sub LoadUsers()
        Dim cn As New AD_WarehouseControlCancelados
        Dim warehIdText = WarehouseIdCB.SelectedValue.ToString()
        ' Skips the placeholder text and the DataRowView that SelectedValue returns while binding
        ' is still in progress. Any other value must be a numeric id, or CInt throws.
        If Not warehIdText = "--Seleccione Usuario--" And Not warehIdText = "System.Data.DataRowView" Then

            Dim warehouseId As Integer = CInt(warehIdText)
            dtUsers = cn.GetUsers(warehouseId)
            cmbUsers.DataSource = dtUsers
            cmbUsers.ValueMember = "user_id"
            cmbUsers.DisplayMember = "user_name"
            ' Resets to the first user, which GuardarDetail treats as no selection.
            cmbUsers.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Resets the inputs and starts a new batch code. Unlike the load handler, it updates batch but
    ''' not pallet.
    ''' </summary>
    Private Sub lnkLimpiar_Click(sender As Object, e As EventArgs) Handles lnkLimpiar.Click
        'Limpia la informacion que ya se lee
        TrackingNumberTXT.Text = ""
        cmbUsers.SelectedIndex = 0
        ' Changing the warehouse selection raises SelectedValueChanged, which reloads the users
        ' for that entry.
        WarehouseIdCB.SelectedIndex = 0
        dgvControlcancelados.Rows.Clear()

        Dim cont = 0
        TotalCountTXT.Text = cont.ToString

        'Codigo de batch
        Dim batchrand As Integer = 0
        Dim random As New Random()
        ' Same 13-character format as at load. A fresh code is needed because GuardarHeader
        ' rejects a batch already stored.
        batchrand = random.Next(10000, 99999)
        txtbatchControl.Text = batchrand & DateTime.Now.ToString("yyyyMMdd")
        batch = txtbatchControl.Text
    End Sub

    'Corta el numero de guia hasta que encuentre un caracter no entero
    Private Function IgnoraTextoiEnvios(codigo As String) As String
        ' Byte defaults to 0, so if every character is a digit the loop sets nothing and the first
        ' character is dropped. A non-digit beyond index 255 overflows Byte and throws.
        Dim Index As Byte

        With codigo
            ' Scans backwards to the last non-digit. For Orden123456 that is n at index 4, and the
            ' result is 123456.
            For i = .Length - 1 To 0 Step -1
                If Not IsNumeric(.Chars(i)) Then
                    Index = i
                    Exit For
                End If
            Next

            Return .Substring(Index + 1)
        End With
    End Function
    'Valida que el numero de gua no se encuentre en nuestra base de datos
    Private Function _validTrackingNumber(tracking_number As String, carrier As String)

        Dim cmd As New MySqlCommand
        ' The day window is concatenated into the SQL as an integer, while the tracking number is
        ' passed as a parameter. Only shipments created within the window count.
        cmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number and date_created>=DATE_SUB(CURDATE(), INTERVAL " & dias_validaciones_empaque & " DAY) "
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        Dim result As Integer
        result = _execScalar(cmd)

        ' A match within the window means the number was already shipped, so it is invalid. The
        ' Integer result is compared with the text 0 through implicit conversion.
        If result > "0" Then
            Return False
        Else
            ' For this carrier, a label may share its sale order with other tracking numbers. The
            ' number is invalid when one of those is already in m_order_shipping, with no day
            ' limit.
            If carrier = "PAQUETEXPRESS" Then
                Dim cConexion As New clsConexion
                Dim dt As DataTable
                dt = cConexion.TraeDataTable("SELECT sale_order_id FROM shipping_label_info WHERE tracking_number = @tracking_number", {New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)

                ' A number with no label row is valid; otherwise the other tracking numbers of its
                ' sale order are fetched.
                If dt.Rows.Count = 0 Then Return True Else dt = cConexion.TraeDataTable("SELECT tracking_number FROM shipping_label_info WHERE sale_order_id = @sale_order_id AND tracking_number <> @tracking_number", {New MySqlParameter("@sale_order_id", dt.Rows(0)("sale_order_id")), New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
                ' Only the first of the other tracking numbers is counted against
                ' m_order_shipping.
                If dt.Rows.Count = 0 Then Return True Else dt = cConexion.TraeDataTable("SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number", {New MySqlParameter("@tracking_number", dt.Rows(0)("tracking_number"))}, CommandType.Text)
                If dt.Rows.Count = 0 Then Return True
                If dt.Rows(0)(0) > 0 Then Return False
                Return True
            Else
                Return True
            End If
        End If
    End Function

    'Obtiene total de guias
    Private Sub _getTotalShippedOrders()
        ' Counts distinct tracking numbers created today for the warehouse in ds_userinfo, which
        ' must be set before this runs, then lists that warehouse's five most recent shipments.
        Dim cmd As New MySqlCommand
        Dim result As Integer
        'get total number
        cmd.CommandText = "SELECT count(DISTINCT tracking_number) as contador FROM  m_order_shipping WHERE warehouse_id = @warehouse_id AND date_created>=CURDATE();"
        cmd.Parameters.AddWithValue("@warehouse_id", ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString())
        result = _execScalar(cmd)
        If IsDBNull(result) Then
            TotalCountTXT.Text = 0
        Else
            TotalCountTXT.Text = result
        End If
        'get last 5 records
        dgvControlcancelados.Rows.Clear()

        ' The command is reused, so the @warehouse_id parameter added above still applies.
        cmd.CommandText = "SELECT * FROM m_order_shipping WHERE warehouse_id = @warehouse_id ORDER BY date_created DESC LIMIT 5;"
        Dim ds_count As DataSet

        ds_count = _GetDataSet(cmd, "count_order_ds")

        If ds_count.Tables(0).Rows.Count() <> 0 Then
            For Each row As DataRow In ds_count.Tables(0).Rows
                Dim result2() As String = {row("sale_order_id"), row("tracking_number"), row("carrier_name")}
                dgvControlcancelados.Rows.Add(result2)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Matches a scanned barcode against the expected items and records the match in
    ''' dgvBatchCancelados, with the current tracking number and the kit, cart and multi-guide
    ''' flags.
    ''' </summary>
    Private Sub ItemTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ItemTxt.KeyPress
        RadMessageBox.ShowInTaskbar = True
        Dim val_kit As Integer = 0
        Dim val_cart As Integer = 0
        Dim val_multi As Integer = 0
        Try
            ' Keys.Enter and Keys.Return share the value 13, so this fires on the same key as the
            ' tracking-number handler.
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                ' Same discard rule as for tracking numbers: label text is dropped without an
                ' error.
                If ItemTxt.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 OrElse
             ItemTxt.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 OrElse
             ItemTxt.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 OrElse
             ItemTxt.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 OrElse
             ItemTxt.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 OrElse ItemTxt.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    ItemTxt.Text = String.Empty
                    Return
                End If

                ErrorLbl.Text = String.Empty
                If ItemTxt.Text = "" Then
                    System.Windows.Forms.MessageBox.Show("escanee o digite un código.", caption)
                    ItemTxt.Text = ""
                    Exit Sub
                End If

                var_codebar = ItemTxt.Text
                fecha = Convert.ToString(DateTime.Now)
                ' Taken before the search. With an empty grid no match is possible, and the scan
                ' is ignored instead of reported.
                ContRows = dgvControlcancelados.RowCount
                For Each row As DataGridViewRow In dgvControlcancelados.Rows
                    Dim codebar As String = row.Cells("codeBar").Value.ToString()

                    ' Only the first row with this barcode is used. Scanning the same barcode
                    ' again matches the same row and adds another scanned row.
                    If codebar = ItemTxt.Text Then
                        id_product = row.Cells("product_id").Value
                        SellersSKU = row.Cells("seller_sku").Value
                        name_product = row.Cells("product_name").Value
                        quantity_P = row.Cells("quantity").Value
                        unidades = row.Cells("quantity").Value
                        _barcode = row.Cells("codebar").Value
                        sale_order_id_detail = row.Cells("sale_order_detail_id").Value
                        ' Each check box becomes a 0 or 1 flag in the scanned row.
                        If chkKit.Checked = True Then
                            val_kit = 1
                        End If
                        If chkCart.Checked = True Then
                            val_cart = 1
                        End If

                        If chkMultiguia.Checked = True Then
                            val_multi = 1
                        End If

                        dgvBatchCancelados.Rows.Add(var_tracking_number, id_product, SellersSKU, name_product, quantity_P, _barcode, sale_order_id_detail, val_kit, val_cart, val_multi)
                        row.DefaultCellStyle.BackColor = Color.DarkOliveGreen
                        ItemTxt.Text = ""
                        ItemTxt.Focus()
                        Exit Sub
                    End If
                Next
                ' Reaching here with rows present means no barcode matched.
                If ContRows > 0 Then
                    Throw New Exception("El item no pertenece a esta guia, verifique")
                End If
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, caption)
            ItemTxt.Text = String.Empty
            ItemTxt.Focus()
        End Try
    End Sub

    Public Sub LimpiarColumnas()
        dgvControlcancelados.Columns.Remove(0)
        dgvControlcancelados.Columns.Remove(1)
        dgvControlcancelados.Columns.Remove(2)
        dgvControlcancelados.Columns.Remove(3)
        dgvControlcancelados.Columns.Remove(4)
        dgvControlcancelados.Columns.Remove(5)
        dgvControlcancelados.Columns.Remove(6)
        dgvControlcancelados.Columns.Remove(7)

    End Sub

    ''' <summary>
    ''' Ends the current tracking number. With nothing scanned it asks for confirmation first and
    ''' keeps everything on No; otherwise it resets at once. The reset clears both grids and labels
    ''' and re-enables tracking input, but keeps the batch code.
    ''' </summary>
    Private Sub lnkTerminar_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkTerminar.LinkClicked
        If dgvBatchCancelados.Rows.Count <= 0 Then

            ' The warning says items are still pending, and answering Yes discards the loaded
            ' items.
            result = System.Windows.Forms.MessageBox.Show(message, caption, buttons)
            If result = DialogResult.Yes Then
                ItemTxt.Enabled = False
                TrackingNumberTXT.Focus()
                TrackingNumberTXT.Enabled = True
                chkCart.Checked = False
                chkCart.Enabled = False
                chkKit.Checked = False
                chkKit.Enabled = False
                chkNormal.Checked = False
                chkNormal.Checked = False
                chkNormal.Enabled = False
                chkMultiguia.Checked = False
                chkMultiguia.Enabled = False
                dgvBatchCancelados.Rows.Clear()
                dgvControlcancelados.Rows.Clear()
                lblGuiatext.Text = ""
                lnkTerminar.Visible = False
                CarrierNameLbl.Text = ""
            End If

        Else

            ItemTxt.Enabled = False
            TrackingNumberTXT.Focus()
            TrackingNumberTXT.Enabled = True
            chkCart.Checked = False
            chkCart.Enabled = False
            chkKit.Checked = False
            chkKit.Enabled = False
            chkNormal.Checked = False
            chkNormal.Checked = False
            chkNormal.Enabled = False
            chkMultiguia.Checked = False
            chkMultiguia.Enabled = False
            dgvBatchCancelados.Rows.Clear()
            dgvControlcancelados.Rows.Clear()
            lblGuiatext.Text = ""
            lnkTerminar.Visible = False
            CarrierNameLbl.Text = ""

        End If

    End Sub
End Class
