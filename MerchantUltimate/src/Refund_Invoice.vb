' Looks up a sales order by its id, shows the details of its first line item, and records one
' refund request for that order in sale_order_refunds. The user searches first, then presses
' Create to unlock the refund group. Next the user picks a refund type, which computes the amount
' from quantity and unit price. Then the user picks a refund method and validates the CLABE, which
' sets the bank. Save checks the inputs, rejects orders that already have a refund, and inserts
' the row. The numero and bank_id fields carry the computed amount and the bank between these
' handlers, and Limpiar resets the refund inputs between attempts.
Imports MerchantBLLWPF.ModelMain
Imports MySqlConnector
Imports Telerik.WinControls.Data
Imports System.Globalization

Public Class Refund_Invoice
    ''' <summary>
    ''' Last computed refund amount, from pieces times unit price; the handlers overwrite it and
    ''' only show it as text.
    ''' </summary>
    Public numero As Decimal
    ''' <summary>
    ''' Bank chosen for the refund: 0 after a reset or when Bancomer is picked, the looked-up id
    ''' after CLABE validation, or 93 for any other method; Save sends it as the bank_id parameter.
    ''' </summary>
    Public bank_id As Integer
    Private Sub Btnbuscar_Click(sender As Object, e As EventArgs) Handles Btnbuscar.Click
        Try
            Dim Consulta As New MySqlCommand
            Consulta.CommandText = "SELECT H.date_add, (SELECT customer_name FROM customer WHERE customer_id=H.customer_id) AS Plataforma, H.shipping_recipient, P.product_name, D.quantity, D.unit_price_tax_inc FROM sale_order_header H JOIN sale_order_detail D on H.sale_order_id = D.sale_order_id JOIN product P ON D.product_id = P.product_id WHERE H.sale_order_id = @sale_order_id"
            Consulta.Parameters.AddWithValue("@sale_order_id", SearchTxt.Text)
            ' A Nothing result is treated as no match for the order id; any exception in the
            ' search is swallowed with no message.
            Dim DT As DataTable = _GetDataTable(Consulta)
            If IsNothing(DT) = True Then
                MsgBox("Sin resultados en la busqueda", vbOKOnly + vbCritical, "Sin resultados")
                Exit Sub
            Else
                ' Only the first row fills the fields.
                TxtPedido.Text = SearchTxt.Text
                TxtFechaVta.Text = DT.Rows(0)("date_add").ToString
                TxtPlataforma.Text = DT.Rows(0)("Plataforma").ToString
                TxtCliente.Text = DT.Rows(0)("shipping_recipient").ToString
                TxtProducto.Text = DT.Rows(0)("product_name").ToString
                TxtCantidad.Text = DT.Rows(0)("quantity").ToString
                Txtprecio.Text = DT.Rows(0)("unit_price_tax_inc").ToString
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the order fields and the search box and locks the refund group, but leaves the refund
    ''' inputs as they are; Create or Cancel resets those through Limpiar.
    ''' </summary>
    Private Sub BtnActualizar_Click(sender As Object, e As EventArgs) Handles BtnActualizar.Click

        TxtFechaVta.Text = ""
        TxtPlataforma.Text = ""
        TxtCliente.Text = ""
        TxtProducto.Text = ""
        TxtCantidad.Text = ""
        TxtPrecio.Text = ""
        TxtPedido.Text = ""
        SearchTxt.Text = ""
        SearchTxt.Focus()
        GroupReembolso.Enabled = False
    End Sub

    Private Sub BtnCrear_Click(sender As Object, e As EventArgs) Handles BtnCrear.Click
        ' Refund input is unlocked only after a search has filled the order number.
        If TxtPedido.Text = "" Then

        Else
            GroupReembolso.Enabled = True
            Limpiar()
        End If
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        GroupReembolso.Enabled = False
        Limpiar()
    End Sub

    Private Sub CmbDevolucion_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles CmbDevolucion.SelectedIndexChanged

        If CmbDevolucion.Text = "P-PARCIAL" Then
            ' A partial refund needs more than one piece; the text is compared as a number, so a
            ' quantity of 1 shows the message instead.
            If TxtCantidad.Text > 1 Then
                TxtCantidadDev.Enabled = False
                TxtCantidadDev.Text = ""
                DwCantidadDevolver.Items.Clear()
                Dim o As Integer
                ' Offers piece counts 1 through the ordered quantity, so no more pieces than were
                ' sold can be picked.
                For o = 1 To TxtCantidad.Text
                    DwCantidadDevolver.Items.Add(o)
                Next
                DwCantidadDevolver.SelectedItem = 1
                ' The two texts are multiplied as numbers, then the product is parsed back into a
                ' Decimal; for example 2 pieces at 150.50 gives 301 and shows as 301.00.
                numero = Decimal.Parse((DwCantidadDevolver.Text * TxtPrecio.Text), New CultureInfo("es-MX"))
                ' N2 may insert thousands separators, such as 1,505.00; Save strips the commas
                ' before it checks the amount.
                TxtCantidadDev.Text = numero.ToString("N2")
            Else
                MsgBox("En este Pedido no se puede realizar Devolución Parcial")

            End If

        ElseIf CmbDevolucion.Text = "T-TOTAL" Then
            TxtCantidadDev.Enabled = False
            numero = Decimal.Parse((TxtCantidad.Text * TxtPrecio.Text), New CultureInfo("es-MX"))
            DwCantidadDevolver.Items.Clear()
            ' A total refund returns every piece, so the piece count is the full ordered quantity
            ' and the amount is quantity times price.
            DwCantidadDevolver.Text = TxtCantidad.Text
            TxtCantidadDev.Text = numero.ToString("N2")

        Else
            ' For any other refund type the amount is typed by hand and the piece count is set to
            ' 0.00, which still passes the numeric check in Save.
            TxtCantidadDev.Enabled = True
            TxtCantidadDev.Text = ""
            DwCantidadDevolver.Items.Clear()
            DwCantidadDevolver.Text = "0.00"
            TxtCantidadDev.Focus()

        End If



    End Sub

    Private Sub CmbReembolso_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles CmbReembolso.SelectedIndexChanged
        Try
            ' Only Bancomer needs a real CLABE, so the field is opened and cleared for typing and
            ' the bank must then be validated.
            If CmbReembolso.Text = "05-BANCOMER" Then
                TxtClaveBancaria.Enabled = True
                TxtClaveBancaria.Focus()
                TxtClaveBancaria.Text = ""
                Txtbanco.Text = ""
                bank_id = 0
            Else
                TxtClaveBancaria.Enabled = False
                ' Other methods get a fixed 18-character value and bank text, so the length and
                ' bank checks in Save pass without validation.
                TxtClaveBancaria.Text = "999999999999999999"
                Txtbanco.Text = "N/A"
                bank_id = 93
            End If
        Catch ex As Exception
            MsgBox("Error", vbOKOnly + vbCritical)
        End Try
    End Sub

    Private Sub BtnValidarClabe_Click(sender As Object, e As EventArgs) Handles BtnValidarClabe.Click
        Try

            ' The CLABE has 18 digits, and its first three digits are looked up as bank_id in
            ' bank_name.
            If TxtClaveBancaria.Text.Length = 18 Then
                Dim InicialClabe As String
                InicialClabe = TxtClaveBancaria.Text.Substring(0, 3)
                Dim ValidarBancaria As New MySqlCommand
                ValidarBancaria.CommandText = "select bank_name, id from bank_name where bank_id = @bank_id"
                ValidarBancaria.Parameters.AddWithValue("@bank_id", InicialClabe)
                Dim DT As DataTable = _GetDataTable(ValidarBancaria)
                ' If no bank row comes back, the exception is caught and the bank-not-found
                ' message is shown.
                TxtBanco.Text = DT.Rows(0)("bank_name").ToString
                ' The table's own id column, not the three-digit prefix, is stored as bank_id for
                ' the insert.
                bank_id = DT.Rows(0)("id").ToString
            Else
                MsgBox("Clabe Intebancaria, Incorrecta", vbOKOnly + vbCritical)
            End If
        Catch ex As Exception
            MsgBox("Banco no encontrado, Verifique la Clabe", vbOKOnly + vbCritical)
        End Try
    End Sub

    Private Sub TxtClaveBancaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtClaveBancaria.KeyPress
        ' Only digits and Backspace reach the CLABE box; every other key is dropped.
        If IsNumeric(e.KeyChar) Or CStr(e.KeyChar) = Microsoft.VisualBasic.ChrW(Keys.Back) Then
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub DwCantidadDevolver_SelectedItemChanged(sender As Object, e As EventArgs) Handles DwCantidadDevolver.SelectedItemChanged
        ' The dashed entry is skipped, so no amount is computed from it.
        If DwCantidadDevolver.Text = "----------" Then
        Else
            numero = Decimal.Parse((DwCantidadDevolver.Text * TxtPrecio.Text), New CultureInfo("es-MX"))
            TxtCantidadDev.Text = numero.ToString("N2")
        End If

    End Sub

    Private Sub BtnGuardar_Click(sender As Object, e As EventArgs) Handles BtnGuardar.Click
        'PRIMERO VALIDAR QUE NO ESTE VACIO
        '1.-tipo de reembolso
        '2.- Cantidad a devolver
        '3.- Numero de piezas
        '4.- Metodo de reembolso
        '5.- Clabe interbancaria
        '6.- Nombre de banco
        Try
            ' Removes the thousands separators added by N2, so the amount parses as a number and
            ' is stored without commas.
            TxtCantidadDev.Text = TxtCantidadDev.Text.Replace(",", "")

            If TxtPedido.Text = "" Then
                MsgBox("Debe de buscar un pedido, para comenzar, el reembolso", vbCritical + vbOKOnly)
                SearchTxt.Focus()
                Exit Sub
            End If
            If CmbDevolucion.Text = "" Then
                MsgBox("Debe de selecionar un tipo de Devolución ", vbCritical + vbOKOnly)
                Exit Sub
            End If
            If Not IsNumeric(TxtCantidadDev.Text) Then
                MsgBox("La Cantidad a devolver es incorrecta ", vbCritical + vbOKOnly)
                TxtCantidadDev.Focus()
                Exit Sub
            End If
            If Not IsNumeric(DwCantidadDevolver.Text) Then
                MsgBox("La Cantidad de piezas a devolver es incorrecta ", vbCritical + vbOKOnly)
                Exit Sub
            End If
            If CmbReembolso.Text = "" Then
                MsgBox("Debe de selecionar un tipo de Reembolso ", vbCritical + vbOKOnly)
                Exit Sub
            End If
            If TxtClaveBancaria.Text.Length <> 18 Then
                MsgBox("La Clabe es incorrecta ", vbCritical + vbOKOnly)
                TxtClaveBancaria.Focus()
                Exit Sub
            End If
            If Txtbanco.Text = "" Then
                MsgBox("No haz validado la Clabe interbancaria", vbCritical + vbOKOnly)
                TxtClaveBancaria.Focus()
                Exit Sub
            End If
            ' The refund may not exceed quantity times unit price; for example, with 3 pieces at
            ' 100, an amount of 350 is rejected.
            If CDec(TxtCantidadDev.Text) > CDec(TxtCantidad.Text * TxtPrecio.Text) Then
                MsgBox("La cantidad a devolver no puede ser mayor a la cantidad del pedido", vbCritical + vbOKOnly)
                TxtCantidadDev.Focus()
                Exit Sub
            End If

            Dim validateRefundearly As New MySqlCommand
            validateRefundearly.CommandText = "SELECT * FROM sale_order_refunds WHERE sale_order_id = @sale_order_id"
            validateRefundearly.Parameters.AddWithValue("@sale_order_id", TxtPedido.Text)
            Dim DT_refund As DataTable = _GetDataTable(validateRefundearly)
            ' A Nothing result means no earlier refund was found; any returned table blocks a
            ' second refund for the same order.
            If DT_refund Is Nothing Then
            Else
                MsgBox("Ya existe un reembolso de este pedido, realizado anteriormente.", vbCritical + vbOKOnly)
                Exit Sub
            End If


            TxtCliente.Text = TxtCliente.Text.Replace("Ñ", "N")
            TxtCliente.Text = TxtCliente.Text.Replace("Á", "A")
            TxtCliente.Text = TxtCliente.Text.Replace("É", "E")
            TxtCliente.Text = TxtCliente.Text.Replace("Í", "I")
            TxtCliente.Text = TxtCliente.Text.Replace("Ó", "O")
            TxtCliente.Text = TxtCliente.Text.Replace("Ú", "U")

            ' The same command object is reused for the insert, so the old parameters are cleared
            ' first.
            validateRefundearly.Parameters.Clear()
            ' The invoice text, the two dates and the status columns are fixed in the SQL; only
            ' the parameters below come from the form.
            validateRefundearly.CommandText = "INSERT INTO sale_order_refunds (sale_order_id, payment_id, TipoDevolucion, Total, Observacion, CLABE, bank_id, Factura, FechaSolicitudDevolucion, FechaEntradaAlmacen, EstatusMercanciaID, refund_status_id, CantidadDevolver, user_created, status_refund) VALUES (@sale_order_id, @payment_id, @tipo_devolucion, @total, @observacion, @clabe, @bank_id, 'N/A',  NOW(), NOW(),7,1, @cantidad_devolver, @user_created, 6)"
            validateRefundearly.Parameters.AddWithValue("@sale_order_id", TxtPedido.Text)
            ' The first two characters of the method text become the payment id, for example
            ' "05-BANCOMER" gives "05".
            validateRefundearly.Parameters.AddWithValue("@payment_id", CmbReembolso.Text.Substring(0, 2))
            ' Only the first letter of the refund type is stored, so "P-PARCIAL" gives "P" and
            ' "T-TOTAL" gives "T".
            validateRefundearly.Parameters.AddWithValue("@tipo_devolucion", CmbDevolucion.Text.Substring(0, 1))
            validateRefundearly.Parameters.AddWithValue("@total", TxtCantidadDev.Text)
            validateRefundearly.Parameters.AddWithValue("@observacion", TxtObservaciones.Text)
            validateRefundearly.Parameters.AddWithValue("@clabe", TxtClaveBancaria.Text)
            validateRefundearly.Parameters.AddWithValue("@bank_id", CStr(bank_id))
            validateRefundearly.Parameters.AddWithValue("@cantidad_devolver", DwCantidadDevolver.Text)
            ' The creating user is read from a label on MDIParent1, so that form must be loaded.
            validateRefundearly.Parameters.AddWithValue("@user_created", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(validateRefundearly)
            MsgBox("Guardado", vbExclamation + vbOKOnly)
            ' After a successful insert the form returns to its starting state, as BtnActualizar
            ' does, ready for a new search.
            Limpiar()
            TxtFechaVta.Text = ""
            TxtPlataforma.Text = ""
            TxtCliente.Text = ""
            TxtProducto.Text = ""
            TxtCantidad.Text = ""
            TxtPrecio.Text = ""
            TxtPedido.Text = ""
            SearchTxt.Text = ""
            SearchTxt.Focus()
            GroupReembolso.Enabled = False
        Catch ex As Exception
            MsgBox("Error, al guardar, Intente Nuevamente", vbCritical + vbOKOnly)
        End Try

    End Sub
    ''' <summary>
    ''' Resets the refund inputs and bank_id, and clears both combo selections so a new refund
    ''' starts with no type or method picked.
    ''' </summary>
    Private Sub Limpiar()
        TxtCantidadDev.Text = ""
        DwCantidadDevolver.Items.Clear()
        TxtClaveBancaria.Text = ""
        Txtbanco.Text = ""
        bank_id = 0
        TxtObservaciones.Text = ""
        CmbReembolso.SelectedIndex = -1
        CmbDevolucion.SelectedIndex = -1
    End Sub

    Private Sub Refund_Invoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FechaBusqueda.Value = Now()
    End Sub
End Class
