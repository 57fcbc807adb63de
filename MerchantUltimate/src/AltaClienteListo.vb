' Captures a customer's name, tax ID (RFC), mail, address, postal code and fiscal regime, and
' saves them to the listo_customer table as a new row or as an update of an existing one. The
' search button loads the newest row for the typed RFC, fills the fields, stores the row id in
' TexId and switches the group caption to update mode. The add button reads that caption to choose
' between INSERT and UPDATE. A successful save sets the shared flag
' BitacoraFacturacionListo.alta_cliente_res to True and closes the form; cancelling or a save
' error sets it to False.
Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF.Modelos.clsListo

Public Class AltaClienteListo

    ''' <summary>
    ''' Holds the values read from the form on each save attempt; being public, it can still be read
    ''' from outside the form after it closes.
    ''' </summary>
    Public cli_listo As New ClienteListo

    ''' <summary>
    ''' Fields are copied into cli_listo before any validation, so even an aborted attempt leaves
    ''' the typed values there. Checks run in screen order and stop at the first failing field,
    ''' giving it focus.
    ''' </summary>
    Private Sub BtnAgregarCliente_Click(sender As Object, e As EventArgs) Handles BtnAgregarCliente.Click
        Dim sqlComm As New MySqlCommand

        cli_listo.NameCust = TexName.Text
        cli_listo.Rfc = TexRFC.Text
        cli_listo.mail = TexMail.Text
        cli_listo.Address = TexAddress.Text
        cli_listo.CpCustomer = TexCP.Text
        cli_listo.f_comentario = TexComentario.Text

        If CmbRegimen.Text = "" Then
            RadMessageBox.Show("El campo no puede estar en blanco", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
            CmbRegimen.Focus()
            Exit Sub
        End If

        If CmbFormaPago.Text = "" Then
            RadMessageBox.Show("El campo no puede estar en blanco", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
            CmbFormaPago.Focus()
            Exit Sub
        End If

        If CmbMetodoPago.Text = "" Then
            RadMessageBox.Show("El campo no puede estar en blanco", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
            CmbMetodoPago.Focus()
            Exit Sub
        End If

        If CmbUsocfdi.Text = "" Then
            RadMessageBox.Show("El campo no puede estar en blanco", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
            CmbUsocfdi.Focus()
            Exit Sub
        End If

        ' Only the leading code of each combo entry is kept: an entry whose text starts with a
        ' three-character code and then a description yields just those three characters, and the
        ' payment-form entry yields two. These calls sit outside the Try and rely on the blank
        ' checks above having ensured there is some text.
        cli_listo.reg_fis_customer = CmbRegimen.Text.Substring(0, 3)
        cli_listo.f_forma_pago = CmbFormaPago.Text.Substring(0, 2)
        cli_listo.f_metodo_pago = CmbMetodoPago.Text.Substring(0, 3)
        cli_listo.f_uso_cfdi = CmbUsocfdi.Text.Substring(0, 3)

        Try

            If cli_listo.Rfc = "" Then
                RadMessageBox.Show("El campo no puede estar en blanco", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
                TexRFC.Focus()
                Exit Sub
            End If

            ' Mail must be non-empty and must also pass IsValidEmail; both failures show the same
            ' message.
            If cli_listo.mail = "" Or Not IsValidEmail(cli_listo.mail) Then
                RadMessageBox.Show("El campo no puede estar en blanco", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
                TexMail.Focus()
                Exit Sub
            End If

            If cli_listo.CpCustomer = "" Then
                RadMessageBox.Show("El campo no puede estar en blanco", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
                TexCP.Focus()
                Exit Sub
            End If

            ' The caption is the mode switch: BtnBuscar sets it to the update text when the RFC is
            ' found and back to this new-customer text when it is not.
            If GroupAlta.Text = "Datos del Cliente (Nuevo)" Then

                sqlComm.CommandText = "insert into listo_customer (name_customer, rfc, mail, address, cp_customer, reg_fis_customer)
                                        values(@name_customer, @rfc, @mail, @address, @cp_customer, @reg_fis_customer);"
                sqlComm.Parameters.AddWithValue("@name_customer", cli_listo.NameCust)
                sqlComm.Parameters.AddWithValue("@rfc", cli_listo.Rfc)
                sqlComm.Parameters.AddWithValue("@mail", cli_listo.mail)
                sqlComm.Parameters.AddWithValue("@address", cli_listo.Address)
                sqlComm.Parameters.AddWithValue("@cp_customer", cli_listo.CpCustomer)
                sqlComm.Parameters.AddWithValue("@reg_fis_customer", cli_listo.reg_fis_customer)

                _InsertUpdateData(sqlComm)
                ' Clearing the id after saving means any later update needs a fresh search.
                TexId.Text = ""

            Else
                ' In update mode a loaded id is required, because the UPDATE targets the row by
                ' id; without one the user is sent back to search the RFC.
                If TexId.Text <> "" Then
                    sqlComm.CommandText = "UPDATE listo_customer SET name_customer = @name_customer, rfc = @rfc, mail = @mail, " &
                                    "address = @address, cp_customer = @cp_customer, reg_fis_customer = @reg_fis_customer " &
                                    "WHERE id = @id;"
                    sqlComm.Parameters.AddWithValue("@name_customer", cli_listo.NameCust)
                    sqlComm.Parameters.AddWithValue("@rfc", cli_listo.Rfc)
                    sqlComm.Parameters.AddWithValue("@mail", cli_listo.mail)
                    sqlComm.Parameters.AddWithValue("@address", cli_listo.Address)
                    sqlComm.Parameters.AddWithValue("@cp_customer", cli_listo.CpCustomer)
                    sqlComm.Parameters.AddWithValue("@reg_fis_customer", cli_listo.reg_fis_customer)
                    sqlComm.Parameters.AddWithValue("@id", TexId.Text)

                    _InsertUpdateData(sqlComm)
                    TexId.Text = ""

                Else
                    RadMessageBox.Show("No se ha cargado el cliente a actualizar, busque el RFC de nuevo", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
                    TexRFC.Focus()
                    Exit Sub
                End If

            End If
            ' The caller reads this shared flag to learn that the save went through.
            BitacoraFacturacionListo.alta_cliente_res = True
            Me.Close()

        Catch ex As Exception
            BitacoraFacturacionListo.alta_cliente_res = False
            RadMessageBox.Show("No se pudo guardar el cliente: " & ex.Message, "Error",
                                        MessageBoxButtons.OK, RadMessageIcon.Error)

        End Try

    End Sub

    Public Function IsValidEmail(ByVal email As String) As Boolean
        If email = String.Empty Then Return False

        Dim re As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("^[\w._%-]+@[\w.-]+\.[a-zA-Z]{2,4}$")
        Dim m As Text.RegularExpressions.Match = re.Match(email)
        ' A successful Match holds one capture, the whole match, and a failed one holds none, so a
        ' nonzero count means the address matched.
        Return (m.Captures.Count <> 0)
    End Function

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        Try

            Dim sqlComm As New MySqlCommand
            Dim dt As DataTable
            Dim regimen As String

            ' The id is cleared first so that a failed or erroring search cannot leave an earlier
            ' customer's id in place for an update.
            TexId.Text = ""

            If TexRFC.Text = "" Then
                RadMessageBox.Show("No se ha capturado el RFC", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
                TexRFC.Focus()
                Exit Sub
            End If

            ' Several rows can share an RFC; ordering by id descending with limit 1 picks the row
            ' with the highest id.
            sqlComm.CommandText = "SELECT * FROM listo_customer WHERE rfc = @rfc ORDER BY ID DESC limit 1;"
            sqlComm.Parameters.AddWithValue("@rfc", TexRFC.Text)
            dt = _GetDataTable(sqlComm)

            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                GroupAlta.Text = "Datos del Cliente (Actualizacion)"
                TexName.Text = dt.Rows(0).Item("name_customer").ToString
                TexMail.Text = dt.Rows(0).Item("mail").ToString
                TexAddress.Text = dt.Rows(0).Item("address").ToString
                TexCP.Text = dt.Rows(0).Item("cp_customer").ToString
                regimen = dt.Rows(0).Item("reg_fis_customer").ToString
                TexId.Text = dt.Rows(0).Item("Id").ToString

                ' Regime items are matched by substring because each item shows the stored code
                ' along with other text. The first item containing the code is selected; if none
                ' does, the selection stays as it was.
                For Each item As RadListDataItem In CmbRegimen.Items
                    If item.Text.Contains(regimen) Then
                        CmbRegimen.SelectedIndex = item.Index
                        Exit For
                    End If
                Next
            Else
                RadMessageBox.Show("RFC no encontrado", "Aviso",
                                        MessageBoxButtons.OK, RadMessageIcon.Info)
                TexRFC.Focus()
                GroupAlta.Text = "Datos del Cliente (Nuevo)"
                TexId.Text = ""

            End If

        Catch ex As Exception
            RadMessageBox.Show("No se pudo consultar el cliente: " & ex.Message, "Error",
                                        MessageBoxButtons.OK, RadMessageIcon.Error)

        End Try

    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        ' Tells the caller that no customer was saved.
        BitacoraFacturacionListo.alta_cliente_res = False
        Me.Close()
    End Sub

End Class
