' Declares the designer half of a Telerik RadForm that lists warehouse delivery orders. It holds
' the form's filter controls (warehouse, carrier, customer, status, shipping type, date range,
' batch, search text), the orders grid, select-all and unselect-all links, an action drop-down
' with its button, and a progress bar. Public fields hold warehouse IDs, warranty data, a cancel
' reason and integer switches that other code can set or read. The constructor builds the
' controls, and Dispose frees the component container before the base form is released.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to each control when it is assigned. Each field stays
    ''' Nothing until InitializeComponent creates it, so no handler or caller may touch it earlier.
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
    Friend WithEvents SupplierIdLB As ListBox
    Friend WithEvents IsNormalChk As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents AlertText As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DLTypeOrder As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents isBatchCHK As Telerik.WinControls.UI.RadCheckBox

    ''' <summary>
    ''' These IDs start at 0 and are Public, so whoever opens the form can set them before use or
    ''' read them afterwards.
    ''' </summary>
    Public warehouse_id As Integer = 0
    Public asignar_warehouse_id As Integer = 0
    Public dropshipping_warehouse_id As Integer = 0
    Public warranty_type_id As Integer = 0
    ''' <summary>
    ''' With no initializer these strings start as Nothing, not an empty string, so readers must
    ''' allow for Nothing.
    ''' </summary>
    Public warranty_comments As String
    Public warranty_tracking_number As String

    'Variables para capturar si se va a cancelar una orden
    Public cancel_reason As String

    ''' <summary>
    ''' These Integer flags have no initializer, so they start at 0 until other code sets them.
    ''' </summary>
    Public habilita_nuevo_picking As Integer

    Public habilita_impresion_picking_list_cti As Integer
    Public habilita_impresion_picking_list_sydarex As Integer
    Public habilita_impresion_picking_list_sydarex2 As Integer

    Public habilita_impresion_detalle_kit As Integer
    Public habilita_impresion_detalle_carrito As Integer

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' The container is touched only when disposing is True, meaning Dispose was called
            ' directly and not from the finalizer, and only if a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
