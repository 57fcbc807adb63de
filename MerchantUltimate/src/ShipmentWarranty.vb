Imports MerchantBLLWPF.Models
Imports MerchantBLLWPF
Imports MerchantBLLWPF.wsCodigoEnvio
Imports MerchantBLLWPF.wsRedPack
Imports MerchantBLLWPF.wsFEDEX.ProcessShipment
Imports MerchantBLLWPF.My
Imports Telerik.WinControls.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ShipmentWarranty
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer adds no non-visual components, and when
            ' disposing is False, managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its resources even if disposing the
            ' component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As RadButton
    Friend WithEvents RadLabel1 As RadLabel
    Friend WithEvents cbototalguias As RadDropDownList
    Friend WithEvents WarrantyLengthTxt As RadLabel
    Friend WithEvents WarrantyHeightTxt As RadLabel
    Friend WithEvents WarrantyWeightTxt As RadLabel
    Friend WithEvents WarrantyWidthTxt As RadLabel
    Friend WithEvents chk As DataGridViewCheckBoxColumn
    Friend WithEvents provider As DataGridViewTextBoxColumn
    Friend WithEvents service_level_name As DataGridViewTextBoxColumn
    Friend WithEvents days As DataGridViewTextBoxColumn
    Friend WithEvents total_pricing As DataGridViewTextBoxColumn
    Friend WithEvents id_rate As DataGridViewTextBoxColumn
    Friend WithEvents currentBox As DataGridViewTextBoxColumn

    Private _quote As String()

    'Propiedad para exponer la cotizacion de los carriers
    Private _quoteList As New List(Of String())

    ' Propiedad para manejar la orden actualmente validada
    Private _order As Global.MerchantUltimate.MerchantUltimate.Models.DB.RequiredCarriersProps
    Private _sender As Global.MerchantUltimate.MerchantUltimate.Models.DB.TableWarehouse

    ' Objetos de Logica de Negocio para envio
    Private _SrEnvios As New SrEnvios
    ''' <summary>
    ''' Each form instance creates its own carrier objects, so open forms do not share them.
    ''' </summary>
    Private _Fedex As New Fedex
    Private _99Minutos As New _99Minutos
    Private _TresGuerras As New TresGuerras
    Private _CodigoEnvio As New CodigoEnvio
    Private _AMPM As New AMPM

    ' Carrier seleccionado para envio
    Private _SelectedCarrier As IGeneralCarrier

    ' Lista de carriers disponibles en el panel
    Private _carrierList As New List(Of IGeneralCarrier)

    'DT temporal para carga y deserialización dataGridView
    Dim _transientDT As DataTable

    ''' <summary>
    ''' Field initializers, including the carrier objects, run before this body; the controls stay
    ''' Nothing until InitializeComponent assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
