Imports MySqlConnector
Imports System.Data
Imports Telerik.WinControls.UI
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports Newtonsoft.Json
Imports RestSharp
Imports HtmlAgilityPack
Imports System.Drawing.Text

Partial Public Class ShipmentWarranty
    Inherits Telerik.WinControls.UI.RadForm

    Public Property Ancho As Integer

    Public Property Alto As Integer

    Public Property Largo As Integer

    Public Property Peso As Integer

    Private Sub ShipmentWarranty_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _command As New MySqlCommand
        ' Only active warehouses of type 1 are offered as senders.
        _command.CommandText = "select warehouse_id,reference from warehouse where warehouse_type_id =1 and active = 1"
        Dim ds As DataSet = ModelMain._GetDataSet(_command, "ds_warehouse_list")
        With ShipmentFormCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With
        _carrierList.Add(_Fedex)
        _carrierList.Add(_SrEnvios)
        _carrierList.Add(_99Minutos)
        _carrierList.Add(_AMPM)
        _carrierList.Add(_CodigoEnvio)



    End Sub

    Private Sub UpdateProps(carrierEntity As IGeneralCarrier)
        carrierEntity.Order = _order
        carrierEntity.Sender = _sender
        carrierEntity.Order.Guides = cbototalguias.Text
        carrierEntity.Order.LabelType = 3
        carrierEntity.Order.QuoteByZip = False

    End Sub

    ''' <summary>
    ''' Marks the row with the lowest total price in light green.
    ''' </summary>
    Public Sub _getCheaper()
        Dim idxCheaper As Integer = 0
        Dim totalPricingAux As Decimal = 0
        Dim totalPricingActual As Decimal = 0
        ' With one row or none, nothing is highlighted.
        If DataGridViewSrEnvios.Rows.Count > 1 Then
            For x As Integer = 0 To DataGridViewSrEnvios.Rows.Count - 1
                ' Spaces are removed before the text is converted to Decimal, so "1 250.00"
                ' becomes 1250.00. Text that still isn't numeric throws.
                totalPricingActual = DataGridViewSrEnvios.Rows(x).Cells("total_pricing").Value.ToString.Replace(" ", String.Empty)
                ' A running minimum of zero means no price is held yet, so the current row becomes
                ' the new minimum.
                If totalPricingAux <> 0 Then
                    ' The comparison is strict, so when prices tie, the earliest row keeps the
                    ' highlight. With 150, 120 and 120, row 1 is marked.
                    If totalPricingActual < totalPricingAux Then
                        totalPricingAux = totalPricingActual
                        idxCheaper = x

                    End If

                Else
                    totalPricingAux = totalPricingActual
                    idxCheaper = x
                End If
            Next
            DataGridViewSrEnvios.Rows(idxCheaper).DefaultCellStyle.BackColor = System.Drawing.Color.LightGreen


        End If

    End Sub
End Class
