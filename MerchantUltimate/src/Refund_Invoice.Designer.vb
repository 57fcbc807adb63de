<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Refund_Invoice
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Refund_Invoice))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.BtnActualizar = New Telerik.WinControls.UI.RadButton()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Btnbuscar = New Telerik.WinControls.UI.RadButton()
        Me.CmbEstatusSAT = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.FechaBusqueda = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TxtPedido = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel14 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnCrear = New Telerik.WinControls.UI.RadButton()
        Me.TxtPrecio = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel12 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtCantidad = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel11 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtProducto = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtPlataforma = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtCliente = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtFechaVta = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.GroupReembolso = New System.Windows.Forms.GroupBox()
        Me.DwCantidadDevolver = New System.Windows.Forms.DomainUpDown()
        Me.BtnValidarClabe = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel10 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtBanco = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnCancelar = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel13 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnGuardar = New Telerik.WinControls.UI.RadButton()
        Me.TxtObservaciones = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.CmbDevolucion = New Telerik.WinControls.UI.RadDropDownList()
        Me.CmbReembolso = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtCantidadDev = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtClaveBancaria = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox3.SuspendLayout()
        CType(Me.BtnActualizar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Btnbuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbEstatusSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.TxtPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnCrear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPrecio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCantidad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtProducto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPlataforma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtFechaVta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupReembolso.SuspendLayout()
        CType(Me.BtnValidarClabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtBanco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnGuardar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtObservaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbDevolucion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbReembolso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCantidadDev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtClaveBancaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.BtnActualizar)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SearchTxt)
        Me.GroupBox3.Controls.Add(Me.Btnbuscar)
        Me.GroupBox3.Controls.Add(Me.CmbEstatusSAT)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 29)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(362, 93)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Busqueda"
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Image = Global.MerchantUltimate.My.Resources.Resources.arrow_rotate_clockwise
        Me.BtnActualizar.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnActualizar.Location = New System.Drawing.Point(317, 53)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(20, 20)
        Me.BtnActualizar.TabIndex = 40
        Me.BtnActualizar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(23, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 18)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Pedido Merch:"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(104, 52)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(177, 20)
        Me.SearchTxt.TabIndex = 38
        '
        'Btnbuscar
        '
        Me.Btnbuscar.Image = Global.MerchantUltimate.My.Resources.Resources.if_Find_132785
        Me.Btnbuscar.Location = New System.Drawing.Point(291, 52)
        Me.Btnbuscar.Name = "Btnbuscar"
        Me.Btnbuscar.Size = New System.Drawing.Size(20, 20)
        Me.Btnbuscar.TabIndex = 39
        '
        'CmbEstatusSAT
        '
        Me.CmbEstatusSAT.DropDownAnimationEnabled = True
        Me.CmbEstatusSAT.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "--Todos--"
        RadListDataItem2.Text = "Afecta"
        RadListDataItem3.Text = "No Afecta"
        Me.CmbEstatusSAT.Items.Add(RadListDataItem1)
        Me.CmbEstatusSAT.Items.Add(RadListDataItem2)
        Me.CmbEstatusSAT.Items.Add(RadListDataItem3)
        Me.CmbEstatusSAT.Location = New System.Drawing.Point(215, 280)
        Me.CmbEstatusSAT.Name = "CmbEstatusSAT"
        Me.CmbEstatusSAT.Size = New System.Drawing.Size(121, 20)
        Me.CmbEstatusSAT.TabIndex = 35
        '
        'Label11
        '
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(143, 282)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 18)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Estatus SAT"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(43, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Fecha de Solicitud:"
        '
        'FechaBusqueda
        '
        Me.FechaBusqueda.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FechaBusqueda.Enabled = False
        Me.FechaBusqueda.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.FechaBusqueda.Location = New System.Drawing.Point(157, 44)
        Me.FechaBusqueda.Name = "FechaBusqueda"
        Me.FechaBusqueda.Size = New System.Drawing.Size(161, 20)
        Me.FechaBusqueda.TabIndex = 20
        Me.FechaBusqueda.Value = New Date(2023, 2, 14, 11, 44, 56, 0)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TxtPedido)
        Me.GroupBox5.Controls.Add(Me.RadLabel14)
        Me.GroupBox5.Controls.Add(Me.BtnCrear)
        Me.GroupBox5.Controls.Add(Me.TxtPrecio)
        Me.GroupBox5.Controls.Add(Me.RadLabel12)
        Me.GroupBox5.Controls.Add(Me.TxtCantidad)
        Me.GroupBox5.Controls.Add(Me.RadLabel11)
        Me.GroupBox5.Controls.Add(Me.TxtProducto)
        Me.GroupBox5.Controls.Add(Me.RadLabel6)
        Me.GroupBox5.Controls.Add(Me.TxtPlataforma)
        Me.GroupBox5.Controls.Add(Me.TxtCliente)
        Me.GroupBox5.Controls.Add(Me.TxtFechaVta)
        Me.GroupBox5.Controls.Add(Me.RadLabel3)
        Me.GroupBox5.Controls.Add(Me.RadLabel2)
        Me.GroupBox5.Controls.Add(Me.RadLabel1)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 128)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(362, 264)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Datos Pedido"
        '
        'TxtPedido
        '
        Me.TxtPedido.Enabled = False
        Me.TxtPedido.Location = New System.Drawing.Point(134, 25)
        Me.TxtPedido.Name = "TxtPedido"
        Me.TxtPedido.ReadOnly = True
        Me.TxtPedido.Size = New System.Drawing.Size(192, 20)
        Me.TxtPedido.TabIndex = 75
        Me.TxtPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel14
        '
        Me.RadLabel14.Location = New System.Drawing.Point(37, 26)
        Me.RadLabel14.Name = "RadLabel14"
        Me.RadLabel14.Size = New System.Drawing.Size(87, 18)
        Me.RadLabel14.TabIndex = 74
        Me.RadLabel14.Text = "Num de Pedido:"
        '
        'BtnCrear
        '
        Me.BtnCrear.Location = New System.Drawing.Point(215, 232)
        Me.BtnCrear.Name = "BtnCrear"
        Me.BtnCrear.Size = New System.Drawing.Size(110, 21)
        Me.BtnCrear.TabIndex = 73
        Me.BtnCrear.Text = "Crear Reembolso"
        '
        'TxtPrecio
        '
        Me.TxtPrecio.Enabled = False
        Me.TxtPrecio.Location = New System.Drawing.Point(134, 143)
        Me.TxtPrecio.Name = "TxtPrecio"
        Me.TxtPrecio.ReadOnly = True
        Me.TxtPrecio.RootElement.StretchVertically = True
        Me.TxtPrecio.Size = New System.Drawing.Size(192, 20)
        Me.TxtPrecio.TabIndex = 72
        Me.TxtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel12
        '
        Me.RadLabel12.Location = New System.Drawing.Point(37, 144)
        Me.RadLabel12.Name = "RadLabel12"
        Me.RadLabel12.Size = New System.Drawing.Size(89, 18)
        Me.RadLabel12.TabIndex = 71
        Me.RadLabel12.Text = "Precio Unitario$:"
        '
        'TxtCantidad
        '
        Me.TxtCantidad.Enabled = False
        Me.TxtCantidad.Location = New System.Drawing.Point(134, 119)
        Me.TxtCantidad.Name = "TxtCantidad"
        Me.TxtCantidad.ReadOnly = True
        Me.TxtCantidad.Size = New System.Drawing.Size(192, 20)
        Me.TxtCantidad.TabIndex = 70
        Me.TxtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel11
        '
        Me.RadLabel11.Location = New System.Drawing.Point(37, 120)
        Me.RadLabel11.Name = "RadLabel11"
        Me.RadLabel11.Size = New System.Drawing.Size(54, 18)
        Me.RadLabel11.TabIndex = 69
        Me.RadLabel11.Text = "Cantidad:"
        '
        'TxtProducto
        '
        Me.TxtProducto.Enabled = False
        Me.TxtProducto.Location = New System.Drawing.Point(133, 167)
        Me.TxtProducto.Multiline = True
        Me.TxtProducto.Name = "TxtProducto"
        Me.TxtProducto.ReadOnly = True
        Me.TxtProducto.RootElement.StretchVertically = True
        Me.TxtProducto.Size = New System.Drawing.Size(192, 59)
        Me.TxtProducto.TabIndex = 68
        Me.TxtProducto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(36, 168)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(54, 18)
        Me.RadLabel6.TabIndex = 67
        Me.RadLabel6.Text = "Producto:"
        '
        'TxtPlataforma
        '
        Me.TxtPlataforma.Enabled = False
        Me.TxtPlataforma.Location = New System.Drawing.Point(134, 72)
        Me.TxtPlataforma.Name = "TxtPlataforma"
        Me.TxtPlataforma.ReadOnly = True
        Me.TxtPlataforma.Size = New System.Drawing.Size(192, 20)
        Me.TxtPlataforma.TabIndex = 65
        Me.TxtPlataforma.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtCliente
        '
        Me.TxtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCliente.Enabled = False
        Me.TxtCliente.Location = New System.Drawing.Point(134, 95)
        Me.TxtCliente.Name = "TxtCliente"
        Me.TxtCliente.ReadOnly = True
        Me.TxtCliente.Size = New System.Drawing.Size(192, 20)
        Me.TxtCliente.TabIndex = 66
        Me.TxtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtFechaVta
        '
        Me.TxtFechaVta.Enabled = False
        Me.TxtFechaVta.Location = New System.Drawing.Point(134, 49)
        Me.TxtFechaVta.Name = "TxtFechaVta"
        Me.TxtFechaVta.ReadOnly = True
        Me.TxtFechaVta.Size = New System.Drawing.Size(192, 20)
        Me.TxtFechaVta.TabIndex = 64
        Me.TxtFechaVta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(37, 96)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(88, 18)
        Me.RadLabel3.TabIndex = 63
        Me.RadLabel3.Text = "Nombre Cliente:"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(37, 73)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(63, 18)
        Me.RadLabel2.TabIndex = 62
        Me.RadLabel2.Text = "Plataforma:"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(37, 50)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(85, 18)
        Me.RadLabel1.TabIndex = 61
        Me.RadLabel1.Text = "Fecha de Venta:"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(269, 80)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(52, 21)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Buscar"
        '
        'GroupReembolso
        '
        Me.GroupReembolso.Controls.Add(Me.DwCantidadDevolver)
        Me.GroupReembolso.Controls.Add(Me.BtnValidarClabe)
        Me.GroupReembolso.Controls.Add(Me.RadLabel10)
        Me.GroupReembolso.Controls.Add(Me.TxtBanco)
        Me.GroupReembolso.Controls.Add(Me.BtnCancelar)
        Me.GroupReembolso.Controls.Add(Me.RadLabel13)
        Me.GroupReembolso.Controls.Add(Me.BtnGuardar)
        Me.GroupReembolso.Controls.Add(Me.Label8)
        Me.GroupReembolso.Controls.Add(Me.FechaBusqueda)
        Me.GroupReembolso.Controls.Add(Me.TxtObservaciones)
        Me.GroupReembolso.Controls.Add(Me.RadLabel8)
        Me.GroupReembolso.Controls.Add(Me.CmbDevolucion)
        Me.GroupReembolso.Controls.Add(Me.CmbReembolso)
        Me.GroupReembolso.Controls.Add(Me.RadLabel9)
        Me.GroupReembolso.Controls.Add(Me.TxtCantidadDev)
        Me.GroupReembolso.Controls.Add(Me.TxtClaveBancaria)
        Me.GroupReembolso.Controls.Add(Me.RadLabel7)
        Me.GroupReembolso.Controls.Add(Me.RadLabel4)
        Me.GroupReembolso.Controls.Add(Me.RadLabel5)
        Me.GroupReembolso.Enabled = False
        Me.GroupReembolso.Location = New System.Drawing.Point(380, 34)
        Me.GroupReembolso.Name = "GroupReembolso"
        Me.GroupReembolso.Size = New System.Drawing.Size(362, 358)
        Me.GroupReembolso.TabIndex = 55
        Me.GroupReembolso.TabStop = False
        Me.GroupReembolso.Text = "Datos para Reembolso"
        '
        'DwCantidadDevolver
        '
        Me.DwCantidadDevolver.Location = New System.Drawing.Point(157, 125)
        Me.DwCantidadDevolver.Name = "DwCantidadDevolver"
        Me.DwCantidadDevolver.ReadOnly = True
        Me.DwCantidadDevolver.Size = New System.Drawing.Size(160, 20)
        Me.DwCantidadDevolver.TabIndex = 75
        Me.DwCantidadDevolver.Text = "----------"
        Me.DwCantidadDevolver.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DwCantidadDevolver.Wrap = True
        '
        'BtnValidarClabe
        '
        Me.BtnValidarClabe.Image = Global.MerchantUltimate.My.Resources.Resources.ok_16px
        Me.BtnValidarClabe.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnValidarClabe.Location = New System.Drawing.Point(324, 182)
        Me.BtnValidarClabe.Name = "BtnValidarClabe"
        Me.BtnValidarClabe.Size = New System.Drawing.Size(20, 20)
        Me.BtnValidarClabe.TabIndex = 74
        '
        'RadLabel10
        '
        Me.RadLabel10.Location = New System.Drawing.Point(44, 209)
        Me.RadLabel10.Name = "RadLabel10"
        Me.RadLabel10.Size = New System.Drawing.Size(39, 18)
        Me.RadLabel10.TabIndex = 72
        Me.RadLabel10.Text = "Banco:"
        '
        'TxtBanco
        '
        Me.TxtBanco.Enabled = False
        Me.TxtBanco.Location = New System.Drawing.Point(158, 208)
        Me.TxtBanco.Name = "TxtBanco"
        Me.TxtBanco.Size = New System.Drawing.Size(161, 20)
        Me.TxtBanco.TabIndex = 73
        Me.TxtBanco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Image = Global.MerchantUltimate.My.Resources.Resources.cancel_16px
        Me.BtnCancelar.Location = New System.Drawing.Point(44, 318)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(70, 21)
        Me.BtnCancelar.TabIndex = 71
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadLabel13
        '
        Me.RadLabel13.Location = New System.Drawing.Point(44, 125)
        Me.RadLabel13.Name = "RadLabel13"
        Me.RadLabel13.Size = New System.Drawing.Size(89, 18)
        Me.RadLabel13.TabIndex = 69
        Me.RadLabel13.Text = "Piezas Devolver :"
        '
        'BtnGuardar
        '
        Me.BtnGuardar.Image = Global.MerchantUltimate.My.Resources.Resources.disk
        Me.BtnGuardar.Location = New System.Drawing.Point(248, 318)
        Me.BtnGuardar.Name = "BtnGuardar"
        Me.BtnGuardar.Size = New System.Drawing.Size(70, 21)
        Me.BtnGuardar.TabIndex = 68
        Me.BtnGuardar.Text = "Guardar"
        Me.BtnGuardar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtObservaciones
        '
        Me.TxtObservaciones.Location = New System.Drawing.Point(157, 234)
        Me.TxtObservaciones.Multiline = True
        Me.TxtObservaciones.Name = "TxtObservaciones"
        Me.TxtObservaciones.RootElement.StretchVertically = True
        Me.TxtObservaciones.Size = New System.Drawing.Size(161, 70)
        Me.TxtObservaciones.TabIndex = 62
        Me.TxtObservaciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadLabel8
        '
        Me.RadLabel8.Location = New System.Drawing.Point(43, 235)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(81, 18)
        Me.RadLabel8.TabIndex = 61
        Me.RadLabel8.Text = "Observaciones:"
        '
        'CmbDevolucion
        '
        Me.CmbDevolucion.DropDownAnimationEnabled = True
        Me.CmbDevolucion.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem4.Text = "T-TOTAL"
        RadListDataItem5.Text = "P-PARCIAL"
        RadListDataItem6.Text = "C-COMPENSACION"
        RadListDataItem7.Text = "O-OTRO"
        Me.CmbDevolucion.Items.Add(RadListDataItem4)
        Me.CmbDevolucion.Items.Add(RadListDataItem5)
        Me.CmbDevolucion.Items.Add(RadListDataItem6)
        Me.CmbDevolucion.Items.Add(RadListDataItem7)
        Me.CmbDevolucion.Location = New System.Drawing.Point(157, 70)
        Me.CmbDevolucion.Name = "CmbDevolucion"
        Me.CmbDevolucion.Size = New System.Drawing.Size(161, 20)
        Me.CmbDevolucion.TabIndex = 58
        '
        'CmbReembolso
        '
        Me.CmbReembolso.DropDownAnimationEnabled = True
        Me.CmbReembolso.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem8.Text = "01-MERCADO PAGO"
        RadListDataItem9.Text = "05-BANCOMER"
        RadListDataItem10.Text = "12-PAYPAL"
        RadListDataItem11.Text = "15-KUESKI PAY"
        Me.CmbReembolso.Items.Add(RadListDataItem8)
        Me.CmbReembolso.Items.Add(RadListDataItem9)
        Me.CmbReembolso.Items.Add(RadListDataItem10)
        Me.CmbReembolso.Items.Add(RadListDataItem11)
        Me.CmbReembolso.Location = New System.Drawing.Point(157, 152)
        Me.CmbReembolso.Name = "CmbReembolso"
        Me.CmbReembolso.Size = New System.Drawing.Size(161, 20)
        Me.CmbReembolso.TabIndex = 55
        '
        'RadLabel9
        '
        Me.RadLabel9.Location = New System.Drawing.Point(43, 182)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(105, 18)
        Me.RadLabel9.TabIndex = 63
        Me.RadLabel9.Text = "Clabe Interbancaria:"
        '
        'TxtCantidadDev
        '
        Me.TxtCantidadDev.Enabled = False
        Me.TxtCantidadDev.Location = New System.Drawing.Point(157, 98)
        Me.TxtCantidadDev.Name = "TxtCantidadDev"
        Me.TxtCantidadDev.Size = New System.Drawing.Size(161, 20)
        Me.TxtCantidadDev.TabIndex = 60
        Me.TxtCantidadDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtClaveBancaria
        '
        Me.TxtClaveBancaria.EmbeddedLabelText = "Solo numeros, sin espacios"
        Me.TxtClaveBancaria.Enabled = False
        Me.TxtClaveBancaria.Location = New System.Drawing.Point(157, 181)
        Me.TxtClaveBancaria.MaxLength = 18
        Me.TxtClaveBancaria.Name = "TxtClaveBancaria"
        Me.TxtClaveBancaria.Size = New System.Drawing.Size(161, 20)
        Me.TxtClaveBancaria.TabIndex = 64
        Me.TxtClaveBancaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadLabel7
        '
        Me.RadLabel7.Location = New System.Drawing.Point(43, 99)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(107, 18)
        Me.RadLabel7.TabIndex = 59
        Me.RadLabel7.Text = "Monto a Devolver $:"
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(43, 152)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(107, 18)
        Me.RadLabel4.TabIndex = 56
        Me.RadLabel4.Text = "Método Reembolso:"
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(43, 70)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(90, 18)
        Me.RadLabel5.TabIndex = 57
        Me.RadLabel5.Text = "Tipo Devolución:"
        '
        'Refund_Invoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(750, 409)
        Me.Controls.Add(Me.GroupReembolso)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Refund_Invoice"
        Me.Text = "Reembolsos"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.BtnActualizar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Btnbuscar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbEstatusSAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.TxtPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnCrear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPrecio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCantidad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtProducto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPlataforma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtFechaVta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupReembolso.ResumeLayout(False)
        Me.GroupReembolso.PerformLayout()
        CType(Me.BtnValidarClabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtBanco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnGuardar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtObservaciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbDevolucion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbReembolso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCantidadDev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtClaveBancaria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents CmbEstatusSAT As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FechaBusqueda As DateTimePicker
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupReembolso As GroupBox
    Friend WithEvents BtnGuardar As Telerik.WinControls.UI.RadButton
    Friend WithEvents TxtObservaciones As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbDevolucion As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents CmbReembolso As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtCantidadDev As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtClaveBancaria As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtPrecio As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtCantidad As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtProducto As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtPlataforma As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtCliente As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtFechaVta As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnActualizar As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Btnbuscar As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnCrear As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnCancelar As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnValidarClabe As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtBanco As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents DwCantidadDevolver As DomainUpDown
    Friend WithEvents TxtPedido As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel14 As Telerik.WinControls.UI.RadLabel
End Class
