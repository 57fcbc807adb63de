' Defines the fields of a shipping-rate form that shows one carrier quote per grid row, with a
' check column for picking a row, and holds the order, sender, quote and carrier data that the
' form's logic uses. The constructor builds the controls, and Dispose releases the component
' container before the base form disposes.
Imports Telerik.WinControls.UI
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Carriers
Imports MerchantUltimate.MerchantUltimate.Infrastructure.Carriers

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ShippmentReturnList
    Inherits RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewSrEnvios As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SourceLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarehouseIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnCreateLabel As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    ''' <summary>
    ''' The checkbox column sits next to provider, service level, days, total price and rate id, so
    ''' each row carries one quote plus its selection flag.
    ''' </summary>
    Friend WithEvents chk As DataGridViewCheckBoxColumn
    Friend WithEvents provider As DataGridViewTextBoxColumn
    Friend WithEvents service_level_name As DataGridViewTextBoxColumn
    Friend WithEvents days As DataGridViewTextBoxColumn
    Friend WithEvents total_pricing As DataGridViewTextBoxColumn
    Friend WithEvents id_rate As DataGridViewTextBoxColumn
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cbototalguias As Telerik.WinControls.UI.RadDropDownList

    Dim Folio As Integer
    Dim folioredpack As Integer
    Dim Folio2 As Integer
    Dim folioredpack2 As Integer
    Private _serviceTypeFedex As String
    Dim guia As MerchantBLLWPF.wsRedPack.Guia
    Dim guia2 As MerchantBLLWPF.wsRedPack.Guia
    Public modelofedex As MerchantBLLWPF.Modelos.clsFedex
    Property Ancho As Integer
    Property Alto As Integer
    Property Largo As Integer
    Property Peso As Integer
#Region "Properties"
    Private _quote As String()
    ''' <summary>
    ''' Starts as an empty list, so quote arrays can be added without a null check.
    ''' </summary>
    Private _quoteList As List(Of String()) = New List(Of String())
    Private _order As RequiredCarriersProps
    Private _sender As TableWarehouse
    Private _transientDT As DataTable
    Private _SrEnvios As New SrEnvios
    ''' <summary>
    ''' Each carrier object is created along with the form, while _SelectedCarrier stays Nothing
    ''' until code assigns one.
    ''' </summary>
    Private _Fedex As New Fedex
    Private _99Minutos As New _99Minutos
    Private _AMPM As New AMPM
    Private _T1Envios As New T1Envios
    Private _SelectedCarrier As IGeneralCarrier
    Private _carrierList As List(Of IGeneralCarrier) = New List(Of IGeneralCarrier)

#End Region

    ''' <summary>
    ''' InitializeComponent must run first, or the WithEvents control fields stay Nothing and their
    ''' handlers never attach.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the container throws.
        Try
            ' The container is released only on explicit disposal. On the finalizer path,
            ' disposing is False and managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
