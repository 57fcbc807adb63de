' Designer half of a Telerik RadForm window, built from a DataGridView and Telerik lists,
' drop-downs, text boxes, check boxes and buttons, plus WinForms date pickers, link labels and
' radio buttons arranged in GroupBoxes. Each control sits in a Friend WithEvents field, so
' handlers declared with Handles clauses bind to it. The constructor builds the controls, four
' public fields hold extra state that outside code may read or set, and Dispose releases the
' components container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Telerik Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Under WithEvents, assigning a new control to one of these fields detaches the Handles-bound
    ''' handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CustomerIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents cmbEnviadoAF As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbEstatusSAT As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTTotalAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents OrderTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ChkFacturable As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmdImportarExcel As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnFacListoCS_SR As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmdImportarAF As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnFacturaListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnExportarListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnEnviarListo As Telerik.WinControls.UI.RadButton
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ChannelStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LinkUnselectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkSelectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents MediationStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OptTimbrado As System.Windows.Forms.RadioButton
    Friend WithEvents optPedido As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' These public fields can be changed by any code that holds the form instance. Nothing shown
    ''' here resets them, so their values last for the life of the form.
    ''' </summary>
    Public alta_cliente_res As Boolean = False
    Public FormaPago As String = ""
    ''' <summary>
    ''' No initializer is given, so this starts at the Double default of 0.
    ''' </summary>
    Public CantidadNC As Double
    Public TipoForma As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run first. Until it does, every control field is Nothing, and any
    ''' use of one would throw NullReferenceException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is True only for an explicit Dispose call. The components container may be
            ' Nothing, so it is checked before use.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placing this in Finally means the base RadForm still disposes even if
            ' components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
