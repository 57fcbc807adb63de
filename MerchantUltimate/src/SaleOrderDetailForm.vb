' Declares the fields of a designer-managed Telerik RadForm: labels, text boxes, buttons, check
' boxes, one WinForms DataGridView with its column objects, a WinForms tooltip and one public
' integer. Each control sits in a Friend WithEvents field, so code in the same assembly can reach
' it and handlers can attach with Handles clauses. The fields stay Nothing until they are created
' and assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Holds no object until it is assigned; in the designer pattern, this container gathers
    ''' components so they can be disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label61 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Label31 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductAvgCostTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label63 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnChangeTrackingNumber As Telerik.WinControls.UI.RadButton
    Friend WithEvents MultiguiaChkBox As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents TrackingLabelUploadButton As Telerik.WinControls.UI.RadButton
    Friend WithEvents MultiGuiaTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnGuiasGarantia As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnReFactura As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmdFormaPago As Telerik.WinControls.UI.RadButton
    Friend WithEvents MultiguiaWarrantyQty As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents MultiguiaWarrantyChBox As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents UnlockBTN As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CategoryIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ShipperCategoryIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarrantyCategoryIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnGuiasRetorno As Telerik.WinControls.UI.RadButton
    ''' <summary>
    ''' A standard WinForms grid rather than a Telerik one, so the column fields below use the
    ''' System.Windows.Forms DataGridView column types.
    ''' </summary>
    Friend WithEvents SalesOrdersWarrantysDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents LBLShippingTypeAlert As System.Windows.Forms.Label
    Friend WithEvents LBLShippingType As System.Windows.Forms.Label
    ''' <summary>
    ''' The only check box column here; every other column field is a text box column.
    ''' </summary>
    Friend WithEvents chk_kit As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents kit_product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_seller_sku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_product_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_supplier_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_quantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qty_onhand_total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qty_onhand As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qty_onhand_sydarex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qty_vallejo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qty_onhand_amazoncti As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qty_onhand_sydarex2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kit_id As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Unlike the control fields, this is a public Integer and not WithEvents. It starts at 0, so
    ''' an unassigned value cannot be told apart from one that was set to 0.
    ''' </summary>
    Public asignar_warehouse_id As Integer
End Class
