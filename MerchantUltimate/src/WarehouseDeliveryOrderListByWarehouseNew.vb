' Declares the designer half of a Telerik RadForm that lists warehouse delivery orders. It holds a
' grid, filter controls (date range, status, channel, customer, carrier, shipping type, batch and
' inventory options), action buttons and a progress bar. It also holds public settings fields. The
' constructor builds the controls through InitializeComponent, and Dispose releases the designer
' component container before the base form cleans up.
Imports System.Drawing.Printing
Imports BinaryKits.Zpl.Label
Imports MerchantBLLWinForm
Imports IDAutomation.LinearBarCode

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WarehouseDeliveryOrderListByWarehouseNew
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in any part of this partial class bind to these controls' events
    ''' through Handles clauses; each field stays Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents LinkUnselectAll As LinkLabel
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkSelectAll As LinkLabel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents ChannelStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents StatusIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents CustomerIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents isCartCHK As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents isKitCHK As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents InventoryAllRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory0RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory1RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarehouseIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CarrierListLB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents pgbImpresionGuias As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cbshippingtype As Telerik.WinControls.UI.RadListControl
    Friend WithEvents txtbatch As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkBatch As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    ''' <summary>
    ''' SupplierIdLB is a standard WinForms ListBox, not a Telerik list control like the others, so
    ''' its item and selection API differs.
    ''' </summary>
    Friend WithEvents SupplierIdLB As ListBox
    Friend WithEvents IsNormalChk As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents AlertText As Telerik.WinControls.UI.RadTextBox

    ''' <summary>
    ''' These identifiers start at 0 and keep that value unless a caller assigns them before use.
    ''' </summary>
    Public warehouse_id As Integer = 0
    Public asignar_warehouse_id As Integer = 0
    Public dropshipping_warehouse_id As Integer = 0
    Public warranty_type_id As Integer = 0
    ''' <summary>
    ''' These strings have no initializer, so they are Nothing, not an empty string, until set.
    ''' </summary>
    Public warranty_comments As String
    Public warranty_tracking_number As String
    Public cancel_reason As String

    'impresión picking list
    Public habilita_nuevo_picking As Integer
    ''' <summary>
    ''' These Integer settings have no initializer and therefore start at 0.
    ''' </summary>
    Public habilita_impresion_picking_list_cti As Integer
    Public habilita_impresion_picking_list_sydarex As Integer
    Public habilita_impresion_picking_list_sydarex2 As Integer
    Public habilita_impresion_detalle_kit As Integer
    Public habilita_impresion_detalle_carrito As Integer

    ''' <summary>
    ''' InitializeComponent must run here first; without it every control field above stays Nothing
    ''' and any access throws.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures MyBase.Dispose still runs even if disposing the component container
        ' throws.
        Try
            ' Components are disposed only when disposing is True, meaning an explicit Dispose
            ' call rather than finalization; the Nothing check covers a form with no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
