' Defines the designer-side part of a Telerik RadForm for listing warehouse delivery orders: a
' grid, filter inputs (date range, status and supplier lists, order type, inventory and kit
' options, carrier, shipping type, batch), print documents and a progress bar. Public fields carry
' warehouse, warranty and cancellation values that outside code sets or reads. The constructor
' builds the controls, and Dispose releases the component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WarehouseDeliveryOrderList
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers on this class attach to the document's PrintPage and similar events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents PrintPickticketLabel As System.Drawing.Printing.PrintDocument
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnPrintLabel As Telerik.WinControls.UI.RadButton
    Friend WithEvents PrintPTKBtn As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ActionMerchantCB As System.Windows.Forms.ComboBox
    Friend WithEvents LinkUnselectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkSelectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' The four list boxes can each hold several values, so a filter can match against more than
    ''' one status, supplier or customer.
    ''' </summary>
    Friend WithEvents ChannelStatusLB As System.Windows.Forms.ListBox
    Friend WithEvents StatusIdLB As System.Windows.Forms.ListBox
    Friend WithEvents SupplierIdLB As System.Windows.Forms.ListBox
    Friend WithEvents CustomerIdLB As System.Windows.Forms.ListBox
    Friend WithEvents isCartCHK As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents isKitCHK As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents InventoryAllRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents OrderTypeCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Inventory0RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory1RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CarrierListLB As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cbshippingtype As System.Windows.Forms.ListBox
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents pgbAsignacionGuias As Telerik.WinControls.UI.RadProgressBar
    Friend WithEvents txtbatch As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkBatch As Telerik.WinControls.UI.RadCheckBox

    ''' <summary>
    ''' All warehouse and location ids start at 0, so code reading them must treat 0 as "not yet
    ''' set" until some caller assigns a real id.
    ''' </summary>
    Public warehouse_id As Integer = 0
    Public asignar_warehouse_id As Integer = 0
    Public dropshipping_warehouse_id As Integer = 0
    Public new_selected_location_id_mostrador As Integer = 0
    Public warranty_type_id As Integer = 0
    ''' <summary>
    ''' These strings default to Nothing, not an empty string, until assigned, so readers need a
    ''' null check before using string members.
    ''' </summary>
    Public warranty_comments As String
    Public warranty_tracking_number As String
    Public cancel_reason As String
    ''' <summary>
    ''' Created along with the form, so callers can add entries without first checking it for
    ''' Nothing.
    ''' </summary>
    Public _errorDic As New Dictionary(Of String, String)

    ''' <summary>
    ''' InitializeComponent must run first; until it does, every WithEvents control field above is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the container throws.
        Try
            ' disposing is False on the finalizer path, where managed components must not be
            ' touched, and components stays Nothing when no component needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
