' Handles the sale order detail form's warranty assignment and a few helper actions. The warranty
' button confirms with the user, reads the order from the form's text boxes and labels, and
' branches on the warranty type: types 1 to 3 only print a label, type 4 reserves the whole
' product from a chosen warehouse, and type 5 reserves one component of a kit. For types 4 and 5
' the warehouse comes from a modal picker through asignar_warehouse_id, the tracking number from
' the first row of the warranty grid, and the location from the first row returned by
' _getLocation. Some warehouse ids send the order to an outside partner before stock and order
' status are written. The other handlers add an order comment, open the shipment list for this
' order, and fill shipper city and state from a postal code.
Imports MySqlConnector
Imports MerchantBLLWinForm
Imports Telerik.WinControls

Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Runs the warranty assignment for the order loaded in the form. Each check that fails ends
    ''' the handler with Exit Sub before any warehouse write, so stock, order status and
    ''' dropshipping change only at the end of a warehouse branch.
    ''' </summary>
    Private Sub BtnAsignarGarantia_Click(sender As Object, e As EventArgs) Handles BtnAsignarGarantia.Click

        ' RadMessageBox.Show returns a DialogResult, and comparing it with MsgBoxResult.No works
        ' because both enumerations give No the same underlying value.
        Dim respuestaDialogo As Integer

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        respuestaDialogo = RadMessageBox.Show("Esta a punto de ASIGNAR esta garantia, ¿Desea continuar?",
                                  "Aviso",
                                  MessageBoxButtons.YesNo)

        '' SI/NO 
        If respuestaDialogo = MsgBoxResult.No Then
            ' Only the No answer is handled here; any other result, including Yes, goes on to the
            ' assignment.
            MsgBox("Eres una gallina!", MsgBoxStyle.Information, "Aviso")
        Else
            ' Values are copied from the form's controls once. The Integer ones are converted
            ' implicitly from text, so a non-numeric field raises a conversion error here before
            ' any model call.
            Dim sale_order_id As Integer
            Dim sale_order_detail_id As Integer
            Dim customer_id As Integer
            Dim carrier As String
            Dim reference_order As String
            Dim tracking_number As String
            Dim payment_method As String
            Dim vendor As String
            Dim sale_date As String
            Dim product_id As Integer
            Dim seller_sku As String
            Dim product_name As String
            Dim product_qty As Integer
            Dim is_kit As Integer

            '''''' Defining Main Parameters
            sale_order_id = SaleOrderIdTxt.Text
            sale_order_detail_id = SaleOrderDetailIdLBL.Text
            customer_id = CustomerIdLBL.Text

            carrier = CarrierTxt.Text
            reference_order = ReferenceOrderTxt.Text
            tracking_number = ShippingIdNumberTxt.Text
            payment_method = PaymentNameTxt.Text
            vendor = SupplierNameTxt.Text
            sale_date = SODateAddTxt.Text

            product_id = ProductIdTXT.Text
            seller_sku = SellerSkuTxt.Text
            product_name = ProductNameTxt.Text
            product_qty = QuantityTxt.Text
            ' is_kit is 1 for a kit product; type 4 rejects that value and type 5 requires it.
            is_kit = isKitLBL.Text

            ' These location fields are filled from the first location row in both the product
            ' branch and the kit branch.
            Dim kit_location_id As Integer
            Dim kit_location_name As String
            Dim kit_barcode As String

            Dim warranty_type_id As Integer

            '''''Fin de obtencion de valores

            Dim sellerskuItem As String
            Dim componentsDataSet As DataSet
            Dim kitItemsDataSet As DataSet
            Dim warrantybase64 As String

            ' The warranty type picks one of three paths. Any other value falls through to the
            ' empty final Else, and nothing is done.
            warranty_type_id = WarrantyTypeLbl.Text

            If warranty_type_id = 1 Or warranty_type_id = 2 Or warranty_type_id = 3 Then ' Es una garantia Normal Retirada/Domicilio/BHUB, simplemente genera la guia de paqueteria, sin asignar nada de Warehouse 

                ' Types 1, 2 and 3 only produce the shipping document through _getPTK_Laser, with
                ' fixed dash strings in two positions. No warehouse is picked, and no stock,
                ' status or dropshipping record is touched.
                ModelWarehouse._getPTK_Laser(sale_order_id, sale_order_detail_id, customer_id, reference_order, seller_sku, product_name, vendor, sale_date, product_qty, carrier, "-----", payment_method, "---")

            ElseIf warranty_type_id = 4 Then ' Es una garantia/cambio/devolucion, automaticamente genera la guia de Fedex/DHL y asigna inventario


                ' Type 4 covers the whole product, so a kit is rejected before any dialog opens;
                ' kits go through type 5.
                If is_kit = 1 Then
                    MsgBox("La garantia es por producto completo, pero el producto es kit, no se puede asignar, cambie el tipo de garantia", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                End If

                ' A quantity prompt appears only when the order line has more than one piece; with
                ' one piece that single piece is assigned.
                If product_qty > 1 Then
                    Dim updown As Integer
                    Do
                        ' Integer.TryParse leaves updown at 0 on a blank, cancelled or non-numeric
                        ' answer, and an Integer is never Nothing. The prompt is therefore shown
                        ' once, and a bad answer is rejected by the zero check below.
                        Integer.TryParse(InputBox("¿Cuantas piezas desea asignar?", "Numero de Piezas"), updown)
                    Loop While (IsNothing(updown))
                    If updown > 0 Then
                        ' Example: an order line of 3 pieces accepts 1 to 3. Typing 2 lowers
                        ' product_qty to 2 for every later call; typing 5 stops here.
                        If updown > product_qty Then
                            MsgBox("No se pueden asignar mas piezas de las del pedido original", MsgBoxStyle.Information, "Aviso")
                            Exit Sub
                        End If

                        product_qty = updown
                    Else
                        MsgBox("No se pueden asignar CERO piezas.", MsgBoxStyle.Information, "Aviso")
                        Exit Sub
                    End If


                End If

                ' The picker is modal, and its choice is read afterwards from
                ' asignar_warehouse_id, where 0 means nothing was selected.
                AsignarWarehouseList.ShowDialog()

                If asignar_warehouse_id = 0 Then
                    MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If
                ' The warranty label must already be in the grid, because its first row supplies
                ' the tracking number sent to the partners.
                If WarrantyDataGridView.Rows.Count <= 0 Then
                    MsgBox("Aun no se genera guia de Garantia, no se puede asignar.", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                End If
                ' This replaces the shipping tracking number read from the form with the warranty
                ' one.
                tracking_number = WarrantyDataGridView.Rows(0).Cells("tracking_number").Value

                ' Looks up stock locations for the product in the chosen warehouse for product_qty
                ' pieces. A null result, no tables or no rows each stop the process with a
                ' message.
                componentsDataSet = ModelWarehouse._getLocation(asignar_warehouse_id, product_id, product_qty) 'Se obtiene la ubicacion, se usará la primer ubicación, puesto que se deberia de contar con el inventario


                If componentsDataSet Is Nothing Then
                    RadMessageBox.Show("No se encontro ubicacion del articulo.", "No se encontro ubicacion", MessageBoxButtons.OK, RadMessageIcon.Error)
                    Exit Sub
                Else
                    ' Verificar que la tabla no esté vacía
                    If componentsDataSet.Tables Is Nothing Then
                        RadMessageBox.Show("No se encontro ubicacion del articulo.", "No se encontro ubicacion", MessageBoxButtons.OK, RadMessageIcon.Error)
                        Exit Sub
                    Else
                        If componentsDataSet.Tables.Count = 0 Then
                            RadMessageBox.Show("No se encontro ubicacion del articulo.", "No se encontro ubicacion", MessageBoxButtons.OK, RadMessageIcon.Error)
                            Exit Sub
                        End If
                    End If
                End If

                Dim conteodts As Integer = componentsDataSet.Tables(0).Rows.Count

                If conteodts <= 0 Then
                    MsgBox("Yijaaa Vaquero!!!... no se puede asginar este pedido porque no hay stock suficiente: " & sale_order_id, MsgBoxStyle.Information, "Error")
                    Exit Sub
                End If

                ' Only the first returned row is used. Its location id feeds the stock and
                ' dropshipping updates, and reference plus location name, for example reference A
                ' and location 3 giving "A/3", is shown to whoever picks the item.
                kit_location_id = componentsDataSet.Tables(0).Rows(0)("location_id")
                kit_location_name = componentsDataSet.Tables(0).Rows(0)("reference") & "/" & componentsDataSet.Tables(0).Rows(0)("location_name")
                kit_barcode = componentsDataSet.Tables(0).Rows(0)("barcode")


                Dim ReturnLabel As String
                ' _isMultiguia gives the number of type 3 labels for the order. With more than one
                ' they are merged into one label; otherwise the single label is fetched.
                Dim multiguiaCount As Integer = ModelWarehouse._isMultiguia(sale_order_id, 3)

                If multiguiaCount > 1 Then
                    ReturnLabel = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, multiguiaCount, 3, carrier)
                    ' A result of "0" means the merge failed. The user is told, but processing
                    ' continues and "0" is what the partner receives as the label.
                    If ReturnLabel = "0" Then
                        MsgBox("No se pudo unir multiguia", MsgBoxStyle.Information, "Aviso")
                    End If
                Else
                    ReturnLabel = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 3, False)
                End If

                ' Warehouses 11 and 51 go to the partner first. Stock, status and dropshipping are
                ' written only when the send returns True, and a False result ends the branch with
                ' no message.
                If asignar_warehouse_id = 11 Then 'Sydarex Culiacan
                    ' The partner order id is the sale order id with "99" appended as text, so
                    ' order 1234 is sent as "123499". The SKU is lower-cased and the carrier is
                    ' fixed to "Fedex".
                    If ModelDropshippingSydarex._sendSydarex(sale_order_id & "99", LCase(seller_sku), product_qty, tracking_number, ReturnLabel, "Fedex", 0, Nothing, "0") = True Then
                        ' The three writes run in this order: a stock movement for the location,
                        ' order line status 6, then the dropshipping record for the same location.
                        ModelStock._ProductStockUpdate(product_id, product_qty, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                        ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                        ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)

                        MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")

                    End If

                ElseIf asignar_warehouse_id = 51 Then '#Sydarex Mexicali2

                    If ModelDropshippingSydarex._sendSydarex2(sale_order_id & "99", LCase(seller_sku), product_qty, tracking_number, ReturnLabel, "Fedex", 0, Nothing, "0") = True Then
                        ModelStock._ProductStockUpdate(product_id, product_qty, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                        ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                        ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)

                        MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")

                    End If
                ElseIf asignar_warehouse_id = 34 Then '# CTI-Mexicali

                    ' Any exception in this block is caught and dropped with no message. Writes
                    ' done before the failure remain, and the user is not told.
                    Try

                        Dim selCTIGroupMX As New MySqlCommand()
                        selCTIGroupMX.CommandText = "SELECT value FROM m_configuration WHERE name ='ENDPOINT_CTIGROUP_ACTIVE'"
                        ' The configuration value switches between the partner endpoint and a
                        ' manual path. Only the exact string "0" selects the manual path; any
                        ' other value calls the partner.
                        Dim resultendpointctigroupmx As String = ModelMain._execScalar(selCTIGroupMX)


                        If resultendpointctigroupmx = "0" Then

                            ' Manual path: stock and order are updated without contacting the
                            ' partner, and _addRequestTrack records that the order went through
                            ' the contingency path.
                            ModelStock._ProductStockUpdate(product_id, product_qty, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                            ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                            ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)
                            ModelMain._addRequestTrack("Merchant-MX", "CTI-MX-Garantia", "0", sale_order_id, "CTI-Manual-Contingencia")

                            MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")
                        Else

                            ' Unlike the other partner calls, this one passes the form's carrier
                            ' and the product id.
                            If ModelDropshippingCtiGroup._sendCtiCargowise(sale_order_id & "99", LCase(seller_sku), product_qty, tracking_number, ReturnLabel, carrier, 0, Nothing, "0", product_id) = True Then
                                ModelStock._ProductStockUpdate(product_id, product_qty, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                                ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)

                                MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")

                            End If
                        End If


                    Catch ex As Exception

                    End Try

                Else

                    ' Any other warehouse is handled in house. The writes happen at once, and the
                    ' user is told which location to take the product from.
                    ModelStock._ProductStockUpdate(product_id, product_qty, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                    ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                    ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)

                    MsgBox("Bartolo, toma el producto de esta ubicación porfavor: " & kit_location_name, MsgBoxStyle.Information, "Aviso")
                End If

            ElseIf warranty_type_id = 5 Then 'Es garantia de KIT, automaticamente genera la guia de fedex y asigna inventario

                '''''' Defining Main Parameters
                '''''''''''''''''''''
                sale_order_id = SaleOrderIdTxt.Text
                ' Repeats the reads made before the type switch; nothing runs in between, so the
                ' values are the same.
                sale_order_detail_id = SaleOrderDetailIdLBL.Text
                customer_id = CustomerIdLBL.Text

                carrier = CarrierTxt.Text
                reference_order = ReferenceOrderTxt.Text
                tracking_number = ShippingIdNumberTxt.Text
                payment_method = PaymentNameTxt.Text
                vendor = SupplierNameTxt.Text
                sale_date = SODateAddTxt.Text

                product_id = ProductIdTXT.Text
                seller_sku = SellerSkuTxt.Text
                product_name = ProductNameTxt.Text
                product_qty = QuantityTxt.Text
                is_kit = isKitLBL.Text
                '''''''''''''''''''''''

                AsignarWarehouseList.ShowDialog()

                ' As in type 4, a warehouse and a warranty label are required. These checks run
                ' before the kit check, so a non-kit product still opens the picker.
                If asignar_warehouse_id = 0 Then
                    MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If

                If WarrantyDataGridView.Rows.Count <= 0 Then
                    MsgBox("Aun no se genera guia de Garantia, no se puede asignar.", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                End If

                tracking_number = WarrantyDataGridView.Rows(0).Cells("tracking_number").Value

                ' Crear una lista vacía
                Dim LugaresKL As ArrayList = New ArrayList()
                ' Collects location ids as "id," text; with one component per run it ends as a
                ' single id followed by a comma.
                Dim locationidsstring As String = ""

                ' Type 5 needs a kit; a non-kit product gets the message at the end of this If.
                If is_kit = 1 Then
                    ' The kit components are loaded before the prompts so the typed value can be
                    ' matched against them.
                    kitItemsDataSet = ModelWarehouse._getKitItems(product_id)
                    Dim updown As Integer

                    Do
                        ' InputBox returns an empty string, never Nothing, when cancelled, so this
                        ' loop shows the prompt once and a blank answer goes on to the component
                        ' match.
                        sellerskuItem = InputBox("Escriba el SKU que desea asignar", "SKU del kit")
                    Loop While (IsNothing(sellerskuItem))

                    Do
                        ' As in type 4, a bad answer parses to 0 and is rejected below; here the
                        ' count is not compared with the order quantity.
                        Integer.TryParse(InputBox("¿Cuantas piezas desea asignar?", "Numero de Piezas"), updown)
                    Loop While (IsNothing(updown))

                    If updown <= 0 Then
                        MsgBox("No se pueden asignar CERO piezas.", MsgBoxStyle.Information, "Aviso")
                        Exit Sub
                    End If


                    '' Retrieve the record with matching ID
                    Dim dataRecord() As DataRow = kitItemsDataSet.Tables(0).Select("P_kit_product_id='" & Replace(sellerskuItem, "'", "''") & "'")

                    ' Verify if it retrieved a row; if not, no matching ID was found in the dataset
                    If dataRecord.Length > 0 Then
                        ' From here on, seller_sku holds the component's SKU, and that is what is
                        ' sent to the partners. sellerskuItem, the typed id, is what drives the
                        ' location lookup and the stock updates.
                        seller_sku = dataRecord(0)("seller_sku")

                        ' The location search uses the typed component value and the updown count
                        ' rather than the order's product and quantity. The same empty-result
                        ' checks as in type 4 follow.
                        componentsDataSet = ModelWarehouse._getLocation(asignar_warehouse_id, sellerskuItem, updown) 'Se obtiene la ubicacion, se usará la primer ubicación, puesto que se deberia de contar con el inventario

                        If componentsDataSet Is Nothing Then
                            RadMessageBox.Show("No se encontro ubicacion del articulo.", "No se encontro ubicacion", MessageBoxButtons.OK, RadMessageIcon.Error)
                            Exit Sub
                        Else
                            ' Verificar que la tabla no esté vacía
                            If componentsDataSet.Tables Is Nothing Then
                                RadMessageBox.Show("No se encontro ubicacion del articulo.", "No se encontro ubicacion", MessageBoxButtons.OK, RadMessageIcon.Error)
                                Exit Sub
                            Else
                                If componentsDataSet.Tables.Count = 0 Then
                                    RadMessageBox.Show("No se encontro ubicacion del articulo.", "No se encontro ubicacion", MessageBoxButtons.OK, RadMessageIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        End If


                        Dim conteodts As Integer = componentsDataSet.Tables(0).Rows.Count

                        If conteodts <= 0 Then
                            MsgBox("Yijaaa Vaquero!!!... no se puede asginar este pedido porque no hay stock suficiente", MsgBoxStyle.Information, "Error")
                            Exit Sub
                        End If

                        kit_location_id = componentsDataSet.Tables(0).Rows(0)("location_id")
                        locationidsstring = locationidsstring & kit_location_id & ","

                        kit_location_name = componentsDataSet.Tables(0).Rows(0)("reference") & "/" & componentsDataSet.Tables(0).Rows(0)("location_name")

                        ' LugaresKL receives this one location name, and the in-house branch
                        ' passes it to _getPTK_KIT_Laser_2.
                        LugaresKL.Add(kit_location_name)

                        kit_barcode = componentsDataSet.Tables(0).Rows(0)("barcode")

                        ' The kit path fetches a single warranty label and does no multiguia
                        ' merge, unlike type 4.
                        warrantybase64 = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 3, False)

                        If asignar_warehouse_id = 11 Then 'Sydarex - Culiacan

                            ' The stock movement uses updown and sellerskuItem, while the status
                            ' and dropshipping updates refer to the whole order line.
                            If ModelDropshippingSydarex._sendSydarex(sale_order_id & "99", LCase(seller_sku), updown, tracking_number, warrantybase64, "Fedex", 0, Nothing, "0") = True Then

                                ModelStock._ProductStockUpdate(sellerskuItem, updown, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                                ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)

                                MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")
                            End If

                        ElseIf asignar_warehouse_id = 51 Then 'Sydarex - Mexicali2

                            If ModelDropshippingSydarex._sendSydarex2(sale_order_id & "99", LCase(seller_sku), updown, tracking_number, warrantybase64, "Fedex", 0, Nothing, "0") = True Then

                                ModelStock._ProductStockUpdate(sellerskuItem, updown, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                                ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)

                                MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")
                            End If

                        ElseIf asignar_warehouse_id = 34 Then '# CTI-Mexicali

                            Try

                                Dim selCTIGroupMX As New MySqlCommand()
                                selCTIGroupMX.CommandText = "SELECT value FROM m_configuration WHERE name ='ENDPOINT_CTIGROUP_ACTIVE'"
                                Dim resultendpointctigroupmx As String = ModelMain._execScalar(selCTIGroupMX)


                                If resultendpointctigroupmx = "0" Then

                                    ModelStock._ProductStockUpdate(sellerskuItem, updown, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                                    ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                                    ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)
                                    ModelMain._addRequestTrack("Merchant-MX", "CTI-MX-Garantia", "0", sale_order_id, "CTI-Manual-Contingencia")

                                    MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")
                                Else


                                    ' Passes sellerskuItem in the position where type 4 passes the
                                    ' product id.
                                    If ModelDropshippingCtiGroup._sendCtiCargowise(sale_order_id & "99", LCase(seller_sku), updown, tracking_number, warrantybase64, carrier, 0, Nothing, "0", sellerskuItem) = True Then
                                        ModelStock._ProductStockUpdate(sellerskuItem, updown, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)
                                        ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
                                        ModelSales._updSaleOrderDropshipping(sale_order_id, kit_location_id)

                                        MsgBox("Proceso Terminado", MsgBoxStyle.Information, "Aviso")

                                    End If
                                End If

                            Catch ex As Exception

                            End Try

                        Else

                            ' In house, only the stock movement is written. No status or
                            ' dropshipping update follows, and the kit document is built with the
                            ' original product_qty and the kit's component list.
                            ModelStock._ProductStockUpdate(sellerskuItem, updown, 8, sale_order_id, sale_order_detail_id, kit_location_id, 18)

                            ModelWarehouse._getPTK_KIT_Laser_2(sale_order_id, sale_order_detail_id, customer_id, reference_order, seller_sku, product_name, vendor, sale_date, product_qty, carrier, tracking_number, payment_method, kitItemsDataSet, LugaresKL)

                        End If

                        ' The delivery log opens without blocking after every warehouse branch,
                        ' including when a partner send returned False or the CTI block failed.
                        WarehouseDeliveryOrderListLog.Show()

                    Else
                        ' Reached when the typed value matches no P_kit_product_id among the kit's
                        ' components.
                        MsgBox("Este SellerSku no se encontro en la lista de componentes del KIT", MsgBoxStyle.Information, "Aviso")
                    End If

                Else
                    MsgBox("La garantia es por kit, pero el producto no es kit, no se puede asignar, cambie el tipo de garantia", MsgBoxStyle.Information, "Aviso")
                End If

            Else

                'Asigna Normal. queda en stock.

            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds a comment to the order shown and reloads the list. Validation runs before any write, so
    ''' a rejected comment stays in the text box.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click

        Dim comments As String = TxtSaleOrderComments.Text
        ' A comment type must be selected. A missing selection stops here before any other validation.
        If CommentTypeCB.SelectedValue Is Nothing Then
            MsgBox("Por favor seleccione el tipo de comentario", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        Dim comments_type As String = CommentTypeCB.SelectedValue.ToString()

        ' Len counts every character, spaces included, so "ok." with 3 characters is rejected and
        ' "okay" with 4 is accepted.
        If Len(comments) <= 3 Then
            MsgBox("Por favor escriba sus comentarios", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        ModelSales._addSaleOrderComments(SaleOrderIdTxt.Text, comments, comments_type)

        ' The box is cleared only after the comment is stored, and _loadComments then refreshes
        ' the comments shown.
        TxtSaleOrderComments.Text = ""

        _loadComments()

    End Sub

    ''' <summary>
    ''' Opens the shipment list for this order and product. The labels are set on the form's default
    ''' instance before ShowDialog, which blocks until the list closes.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles BtnShippmentList.Click

        ShippmentList.SaleOrderIdLbl.Text = SaleOrderIdTxt.Text
        ShippmentList.ProductIdLbl.Text = ProductIdTXT.Text


        ShippmentList.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills shipper city, state and state code from the postal code when Enter is pressed; other
    ''' keys pass through untouched.
    ''' </summary>
    Private Sub ShipperZipCodeTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ShipperZipCodeTxt.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then

            Try

                Dim myCommand3 As New MySqlCommand()
                Dim postalcodeInfo As DataRow
                Dim state_code As String


                ' A null row means the postal code was not found, and the shipper fields are left
                ' as they were.
                postalcodeInfo = ModelFedex._getPostalCodeinfo(ShipperZipCodeTxt.Text)

                If Not IsNothing(postalcodeInfo) Then
                    ShipperCityTxt.Text = postalcodeInfo("d_municipality")
                    ShipperStateTxt.Text = postalcodeInfo("d_state")

                    ' The state code is looked up by the state name just written, passed as a
                    ' parameter, and only the first match is taken.
                    myCommand3.CommandText = "SELECT state_2 FROM m_statecode WHERE state_name = @state_name limit 1"
                    myCommand3.Parameters.AddWithValue("@state_name", ShipperStateTxt.Text)
                    state_code = ModelMain._execScalar(myCommand3)

                    ' A DBNull result clears StateCodeLBL, while a found code is written to
                    ' ShipperStateCodeLBL.
                    If IsDBNull(state_code) Then
                        StateCodeLBL.Text = ""
                    Else
                        ShipperStateCodeLBL.Text = state_code
                    End If


                End If

            Catch ex As Exception
                ' Any failure in the lookups is shown with its message and ends the handler;
                ' fields already filled stay filled.
                MsgBox("Ocurrio un error: " & ex.Message, MsgBoxStyle.Critical, "Error")
                Exit Sub
            End Try
        End If
    End Sub


End Class
