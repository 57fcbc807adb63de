' Shows a choice list of active merchant_action rows, ordered by action_order, holding either
' payment methods or cancellation types, as set by BitacoraFacturacionListo.TipoForma before the
' form opens. Accepting writes the choice to BitacoraFacturacionListo.FormaPago; cancelling closes
' without writing it.
Imports MySqlConnector
Imports Telerik.WinControls.UI

Public Class DataInvoiceListo

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        Me.Close()
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        If CmbFormaPago.Text = "" Then
            MsgBox("Debe de seleccionar un opción", MsgBoxStyle.Information)
        Else
            ' Keeps only the first two characters of the chosen name, so "AB Example" stores "AB";
            ' cancellation types also land in FormaPago when TipoForma is 1.
            BitacoraFacturacionListo.FormaPago = CmbFormaPago.Text.Substring(0, 2)
            Me.Close()
        End If
    End Sub

    Private Sub DataInvoiceListo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _Cmd As New MySqlCommand

        ' A TipoForma other than 0 or 1 leaves the list unbound and the labels unchanged.
        If BitacoraFacturacionListo.TipoForma = 0 Then 'todos los medios de pago

            Dim _Dt As New DataTable
            _Cmd.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'DataInvoiceListo_Pay' order by action_order;"
            _Dt = ModelMain._GetDataTable(_Cmd)
            With Me.CmbFormaPago
                .DataSource = _Dt
                .DisplayMember = "action_name"
                .ValueMember = "action_name"
                ' Preselecting the first row fills the combo text, so accepting passes the empty
                ' check without a manual choice.
                .SelectedIndex = 0
            End With
            RadLabel9.Text = "*Forma de Pago"
            GroupAlta2.Text = "Selecciona la forma de Pago"

        ElseIf BitacoraFacturacionListo.TipoForma = 1 Then 'tipo de cancelacion

            Dim _Dt As New DataTable
            _Cmd.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'DataInvoiceListo_Cancel' order by action_order;"
            _Dt = ModelMain._GetDataTable(_Cmd)
            With Me.CmbFormaPago
                .DataSource = _Dt
                .DisplayMember = "action_name"
                .ValueMember = "action_name"
                .SelectedIndex = 0
            End With
            RadLabel9.Text = "Forma de Cancelación"
            GroupAlta2.Text = "Selecciona el Tipo de Cancelación"

        End If

    End Sub

End Class
