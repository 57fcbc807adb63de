<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AltaClienteListo
    Inherits Telerik.WinControls.UI.RadForm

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
        Me.components = New System.ComponentModel.Container()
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
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem22 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem23 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem24 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem25 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem26 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem27 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem28 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem29 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem30 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem31 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem32 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem33 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem34 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem35 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem36 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem37 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem38 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem39 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem40 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem41 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem42 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem43 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem44 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem45 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem46 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem47 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem48 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem49 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem50 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem51 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem52 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem53 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem54 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem55 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem56 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem57 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem58 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem59 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem60 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem61 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem62 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem63 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem64 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem65 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem66 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem67 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem68 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem69 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AltaClienteListo))
        Me.TexName = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupAlta = New System.Windows.Forms.GroupBox()
        Me.BtnBuscar = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.TexCP = New Telerik.WinControls.UI.RadMaskedEditBox()
        Me.TexMail = New Telerik.WinControls.UI.RadMaskedEditBox()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.TexAddress = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.TexRFC = New Telerik.WinControls.UI.RadTextBox()
        Me.CmbRegimen = New Telerik.WinControls.UI.RadDropDownList()
        Me.BtnAgregarCliente = New Telerik.WinControls.UI.RadButton()
        Me.BtnCancelar = New Telerik.WinControls.UI.RadButton()
        Me.GroupAlta2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupFac = New System.Windows.Forms.GroupBox()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.TexComentario = New Telerik.WinControls.UI.RadTextBox()
        Me.CmbMetodoPago = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.CmbFormaPago = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        Me.CmbUsocfdi = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel10 = New Telerik.WinControls.UI.RadLabel()
        Me.RadValidationProvider1 = New Telerik.WinControls.UI.RadValidationProvider(Me.components)
        Me.TexId = New Telerik.WinControls.UI.RadLabel()
        CType(Me.TexName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAlta.SuspendLayout()
        CType(Me.BtnBuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexRFC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbRegimen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnAgregarCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAlta2.SuspendLayout()
        Me.GroupFac.SuspendLayout()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexComentario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbMetodoPago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbFormaPago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbUsocfdi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadValidationProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TexName
        '
        Me.TexName.Location = New System.Drawing.Point(127, 63)
        Me.TexName.Multiline = True
        Me.TexName.Name = "TexName"
        '
        '
        '
        Me.TexName.RootElement.StretchVertically = True
        Me.TexName.Size = New System.Drawing.Size(263, 46)
        Me.TexName.TabIndex = 2
        Me.RadValidationProvider1.SetValidationRule(Me.TexName, Nothing)
        '
        'GroupAlta
        '
        Me.GroupAlta.BackColor = System.Drawing.Color.White
        Me.GroupAlta.Controls.Add(Me.BtnBuscar)
        Me.GroupAlta.Controls.Add(Me.RadLabel5)
        Me.GroupAlta.Controls.Add(Me.TexCP)
        Me.GroupAlta.Controls.Add(Me.TexMail)
        Me.GroupAlta.Controls.Add(Me.RadLabel4)
        Me.GroupAlta.Controls.Add(Me.RadLabel3)
        Me.GroupAlta.Controls.Add(Me.RadLabel2)
        Me.GroupAlta.Controls.Add(Me.TexAddress)
        Me.GroupAlta.Controls.Add(Me.RadLabel1)
        Me.GroupAlta.Controls.Add(Me.TexRFC)
        Me.GroupAlta.Controls.Add(Me.TexName)
        Me.GroupAlta.Location = New System.Drawing.Point(1, 10)
        Me.GroupAlta.Name = "GroupAlta"
        Me.GroupAlta.Size = New System.Drawing.Size(404, 286)
        Me.GroupAlta.TabIndex = 30
        Me.GroupAlta.TabStop = False
        Me.GroupAlta.Text = "Datos del Cliente (Nuevo)"
        '
        'BtnBuscar
        '
        Me.BtnBuscar.Image = My.Resources.Resources.if_Find_132785
        Me.BtnBuscar.Location = New System.Drawing.Point(367, 25)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(23, 23)
        Me.BtnBuscar.TabIndex = 36
        Me.BtnBuscar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(19, 64)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(75, 33)
        Me.RadLabel5.TabIndex = 35
        Me.RadLabel5.Text = "* Nombre o" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  Razon Social"
        '
        'TexCP
        '
        Me.TexCP.Location = New System.Drawing.Point(127, 234)
        Me.TexCP.Mask = "00000"
        Me.TexCP.MaskType = Telerik.WinControls.UI.MaskType.Standard
        Me.TexCP.Name = "TexCP"
        Me.TexCP.Size = New System.Drawing.Size(263, 20)
        Me.TexCP.TabIndex = 5
        Me.TexCP.TabStop = False
        Me.TexCP.Text = "_____"
        Me.RadValidationProvider1.SetValidationRule(Me.TexCP, Nothing)
        '
        'TexMail
        '
        Me.TexMail.Location = New System.Drawing.Point(128, 128)
        Me.TexMail.MaskType = Telerik.WinControls.UI.MaskType.EMail
        Me.TexMail.Name = "TexMail"
        Me.TexMail.Size = New System.Drawing.Size(263, 20)
        Me.TexMail.TabIndex = 3
        Me.TexMail.TabStop = False
        Me.RadValidationProvider1.SetValidationRule(Me.TexMail, Nothing)
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(19, 236)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(24, 18)
        Me.RadLabel4.TabIndex = 34
        Me.RadLabel4.Text = "*CP"
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(19, 182)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(53, 18)
        Me.RadLabel3.TabIndex = 31
        Me.RadLabel3.Text = "Dirección"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(19, 128)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(103, 18)
        Me.RadLabel2.TabIndex = 32
        Me.RadLabel2.Text = "*Correo Electrónico"
        '
        'TexAddress
        '
        Me.TexAddress.Location = New System.Drawing.Point(127, 164)
        Me.TexAddress.Multiline = True
        Me.TexAddress.Name = "TexAddress"
        '
        '
        '
        Me.TexAddress.RootElement.StretchVertically = True
        Me.TexAddress.Size = New System.Drawing.Size(263, 53)
        Me.TexAddress.TabIndex = 4
        Me.RadValidationProvider1.SetValidationRule(Me.TexAddress, Nothing)
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(19, 27)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(33, 18)
        Me.RadLabel1.TabIndex = 31
        Me.RadLabel1.Text = "* RFC"
        '
        'TexRFC
        '
        Me.TexRFC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TexRFC.Location = New System.Drawing.Point(127, 26)
        Me.TexRFC.MaxLength = 15
        Me.TexRFC.Name = "TexRFC"
        Me.TexRFC.Size = New System.Drawing.Size(234, 20)
        Me.TexRFC.TabIndex = 1
        Me.RadValidationProvider1.SetValidationRule(Me.TexRFC, Nothing)
        '
        'CmbRegimen
        '
        Me.CmbRegimen.DropDownAnimationEnabled = True
        Me.CmbRegimen.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "601-General de Ley Personas Morales"
        RadListDataItem2.Text = "603-Personas Morales con Fines no Lucrativos"
        RadListDataItem3.Text = "605-Sueldos y Salarios e Ingresos Asimilados a Salarios"
        RadListDataItem4.Text = "606-Arrendamiento"
        RadListDataItem5.Text = "607-Regimen de Enajenacion o Adquisicion de Bienes"
        RadListDataItem6.Text = "608-Demas ingresos"
        RadListDataItem7.Text = "609-Consolidacion"
        RadListDataItem8.Text = "610-Residentes en el Extranjero sin Establecimiento Perma" &
    "nente en Mexico"
        RadListDataItem9.Text = "611-Ingresos por Dividendos (socios y accionistas)"
        RadListDataItem10.Text = "612-Personas Fisicas con Actividades Empresariales y Profesionales"
        RadListDataItem11.Text = "614-Ingresos por intereses"
        RadListDataItem12.Text = "615-Regimen de los ingresos por obtencion de premios"
        RadListDataItem13.Text = "616-Sin obligaciones fiscales"
        RadListDataItem14.Text = "620-Sociedades Cooperativas de Produccion que optan por d" &
    "iferir sus ingresos"
        RadListDataItem15.Text = "621-Incorporacion Fiscal"
        RadListDataItem16.Text = "622-Actividades Agricolas, Ganaderas, Silvicolas y Pesquer" &
    "as"
        RadListDataItem17.Text = "623-Opcional para Grupos de Sociedades"
        RadListDataItem18.Text = "624-Coordinados"
        RadListDataItem19.Text = "625-Régimen de las Actividades Empresariales con ingresos" &
    " a través de Plataformas Tecnológicas"
        RadListDataItem20.Text = "626-Regimen Simplificado de Confianza"
        RadListDataItem21.Text = "628-Hidrocarburos"
        RadListDataItem22.Text = "629-De los Regimenes Fiscales Preferentes y de las Empres" &
    "as Multinacionales"
        RadListDataItem23.Text = "630-Enajenacion de acciones en bolsa de valores"
        Me.CmbRegimen.Items.Add(RadListDataItem1)
        Me.CmbRegimen.Items.Add(RadListDataItem2)
        Me.CmbRegimen.Items.Add(RadListDataItem3)
        Me.CmbRegimen.Items.Add(RadListDataItem4)
        Me.CmbRegimen.Items.Add(RadListDataItem5)
        Me.CmbRegimen.Items.Add(RadListDataItem6)
        Me.CmbRegimen.Items.Add(RadListDataItem7)
        Me.CmbRegimen.Items.Add(RadListDataItem8)
        Me.CmbRegimen.Items.Add(RadListDataItem9)
        Me.CmbRegimen.Items.Add(RadListDataItem10)
        Me.CmbRegimen.Items.Add(RadListDataItem11)
        Me.CmbRegimen.Items.Add(RadListDataItem12)
        Me.CmbRegimen.Items.Add(RadListDataItem13)
        Me.CmbRegimen.Items.Add(RadListDataItem14)
        Me.CmbRegimen.Items.Add(RadListDataItem15)
        Me.CmbRegimen.Items.Add(RadListDataItem16)
        Me.CmbRegimen.Items.Add(RadListDataItem17)
        Me.CmbRegimen.Items.Add(RadListDataItem18)
        Me.CmbRegimen.Items.Add(RadListDataItem19)
        Me.CmbRegimen.Items.Add(RadListDataItem20)
        Me.CmbRegimen.Items.Add(RadListDataItem21)
        Me.CmbRegimen.Items.Add(RadListDataItem22)
        Me.CmbRegimen.Items.Add(RadListDataItem23)
        Me.CmbRegimen.Location = New System.Drawing.Point(127, 33)
        Me.CmbRegimen.Name = "CmbRegimen"
        Me.CmbRegimen.Size = New System.Drawing.Size(263, 20)
        Me.CmbRegimen.TabIndex = 6
        Me.RadValidationProvider1.SetValidationRule(Me.CmbRegimen, Nothing)
        '
        'BtnAgregarCliente
        '
        Me.BtnAgregarCliente.Image = My.Resources.Resources.AddClient
        Me.BtnAgregarCliente.Location = New System.Drawing.Point(206, 327)
        Me.BtnAgregarCliente.Name = "BtnAgregarCliente"
        Me.BtnAgregarCliente.Size = New System.Drawing.Size(72, 23)
        Me.BtnAgregarCliente.TabIndex = 10
        Me.BtnAgregarCliente.Text = "Agregar"
        Me.BtnAgregarCliente.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Image = My.Resources.Resources.cancel_16px
        Me.BtnCancelar.Location = New System.Drawing.Point(519, 327)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(72, 23)
        Me.BtnCancelar.TabIndex = 11
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupAlta2
        '
        Me.GroupAlta2.BackColor = System.Drawing.Color.White
        Me.GroupAlta2.Controls.Add(Me.Label1)
        Me.GroupAlta2.Controls.Add(Me.CmbRegimen)
        Me.GroupAlta2.Location = New System.Drawing.Point(411, 10)
        Me.GroupAlta2.Name = "GroupAlta2"
        Me.GroupAlta2.Size = New System.Drawing.Size(399, 90)
        Me.GroupAlta2.TabIndex = 34
        Me.GroupAlta2.TabStop = False
        Me.GroupAlta2.Text = " "
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 26)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "*Regimen Fiscal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "del Cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupFac
        '
        Me.GroupFac.BackColor = System.Drawing.Color.White
        Me.GroupFac.Controls.Add(Me.RadLabel6)
        Me.GroupFac.Controls.Add(Me.TexComentario)
        Me.GroupFac.Controls.Add(Me.CmbMetodoPago)
        Me.GroupFac.Controls.Add(Me.RadLabel8)
        Me.GroupFac.Controls.Add(Me.CmbFormaPago)
        Me.GroupFac.Controls.Add(Me.RadLabel9)
        Me.GroupFac.Controls.Add(Me.CmbUsocfdi)
        Me.GroupFac.Controls.Add(Me.RadLabel10)
        Me.GroupFac.Location = New System.Drawing.Point(411, 106)
        Me.GroupFac.Name = "GroupFac"
        Me.GroupFac.Size = New System.Drawing.Size(399, 190)
        Me.GroupFac.TabIndex = 35
        Me.GroupFac.TabStop = False
        Me.GroupFac.Text = "Datos del Factura"
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(19, 146)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(65, 18)
        Me.RadLabel6.TabIndex = 41
        Me.RadLabel6.Text = "Comentario"
        '
        'TexComentario
        '
        Me.TexComentario.Location = New System.Drawing.Point(125, 130)
        Me.TexComentario.Multiline = True
        Me.TexComentario.Name = "TexComentario"
        '
        '
        '
        Me.TexComentario.RootElement.StretchVertically = True
        Me.TexComentario.Size = New System.Drawing.Size(263, 49)
        Me.TexComentario.TabIndex = 40
        Me.RadValidationProvider1.SetValidationRule(Me.TexComentario, Nothing)
        '
        'CmbMetodoPago
        '
        Me.CmbMetodoPago.DropDownAnimationEnabled = True
        Me.CmbMetodoPago.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem24.Text = "PUE-Pago en una sola exhibicion"
        RadListDataItem25.Text = "PPD-Pago Diferido"
        Me.CmbMetodoPago.Items.Add(RadListDataItem24)
        Me.CmbMetodoPago.Items.Add(RadListDataItem25)
        Me.CmbMetodoPago.Location = New System.Drawing.Point(127, 60)
        Me.CmbMetodoPago.Name = "CmbMetodoPago"
        Me.CmbMetodoPago.Size = New System.Drawing.Size(263, 20)
        Me.CmbMetodoPago.TabIndex = 8
        Me.RadValidationProvider1.SetValidationRule(Me.CmbMetodoPago, Nothing)
        '
        'RadLabel8
        '
        Me.RadLabel8.Location = New System.Drawing.Point(19, 57)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(95, 18)
        Me.RadLabel8.TabIndex = 39
        Me.RadLabel8.Text = "*Metodo de Pago"
        '
        'CmbFormaPago
        '
        Me.CmbFormaPago.DropDownAnimationEnabled = True
        Me.CmbFormaPago.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem26.Text = "01-Efectivo"
        RadListDataItem27.Text = "02-Cheque nominativo"
        RadListDataItem28.Text = "03-Transferencia electronica de fondos"
        RadListDataItem29.Text = "04-Tarjeta de credito"
        RadListDataItem30.Text = "05-Monedero electronico"
        RadListDataItem31.Text = "06-Dinero electronico"
        RadListDataItem32.Text = "08-Vales de despensa"
        RadListDataItem33.Text = "12-Dacion en pago"
        RadListDataItem34.Text = "13-Pago por subrogacion"
        RadListDataItem35.Text = "14-Pago por consignacion"
        RadListDataItem36.Text = "15-Condonacion"
        RadListDataItem37.Text = "17-Compensacion"
        RadListDataItem38.Text = "23-Novacion"
        RadListDataItem39.Text = "24-Confusion"
        RadListDataItem40.Text = "25-Remision de deuda"
        RadListDataItem41.Text = "26-Prescripcion o caducidad"
        RadListDataItem42.Text = "27-A satisfaccion del acreedor"
        RadListDataItem43.Text = "28-Tarjeta de debito"
        RadListDataItem44.Text = "29-Tarjeta de servicios"
        RadListDataItem45.Text = "30-Aplicacion de anticipos"
        RadListDataItem46.Text = "31-Intermediario pagos"
        RadListDataItem47.Text = "99-Por definir"
        Me.CmbFormaPago.Items.Add(RadListDataItem26)
        Me.CmbFormaPago.Items.Add(RadListDataItem27)
        Me.CmbFormaPago.Items.Add(RadListDataItem28)
        Me.CmbFormaPago.Items.Add(RadListDataItem29)
        Me.CmbFormaPago.Items.Add(RadListDataItem30)
        Me.CmbFormaPago.Items.Add(RadListDataItem31)
        Me.CmbFormaPago.Items.Add(RadListDataItem32)
        Me.CmbFormaPago.Items.Add(RadListDataItem33)
        Me.CmbFormaPago.Items.Add(RadListDataItem34)
        Me.CmbFormaPago.Items.Add(RadListDataItem35)
        Me.CmbFormaPago.Items.Add(RadListDataItem36)
        Me.CmbFormaPago.Items.Add(RadListDataItem37)
        Me.CmbFormaPago.Items.Add(RadListDataItem38)
        Me.CmbFormaPago.Items.Add(RadListDataItem39)
        Me.CmbFormaPago.Items.Add(RadListDataItem40)
        Me.CmbFormaPago.Items.Add(RadListDataItem41)
        Me.CmbFormaPago.Items.Add(RadListDataItem42)
        Me.CmbFormaPago.Items.Add(RadListDataItem43)
        Me.CmbFormaPago.Items.Add(RadListDataItem44)
        Me.CmbFormaPago.Items.Add(RadListDataItem45)
        Me.CmbFormaPago.Items.Add(RadListDataItem46)
        Me.CmbFormaPago.Items.Add(RadListDataItem47)
        Me.CmbFormaPago.Location = New System.Drawing.Point(127, 24)
        Me.CmbFormaPago.Name = "CmbFormaPago"
        Me.CmbFormaPago.Size = New System.Drawing.Size(263, 20)
        Me.CmbFormaPago.TabIndex = 7
        Me.RadValidationProvider1.SetValidationRule(Me.CmbFormaPago, Nothing)
        '
        'RadLabel9
        '
        Me.RadLabel9.Location = New System.Drawing.Point(19, 21)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(87, 18)
        Me.RadLabel9.TabIndex = 37
        Me.RadLabel9.Text = "*Forma de Pago"
        '
        'CmbUsocfdi
        '
        Me.CmbUsocfdi.DropDownAnimationEnabled = True
        Me.CmbUsocfdi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem48.Text = "G01-Adquisicion de mercancias"
        RadListDataItem49.Text = "G02-Devoluciones, descuentos o bonificaciones"
        RadListDataItem50.Text = "G03-Gastos en general"
        RadListDataItem51.Text = "I01-Construcciones"
        RadListDataItem52.Text = "I02-Mobiliario y equipo de oficina por inversiones"
        RadListDataItem53.Text = "I03-Equipo de transporte"
        RadListDataItem54.Text = "I04-Equipo de computo y accesorios"
        RadListDataItem55.Text = "I05-Dados, troqueles, moldes, matrices y herramental"
        RadListDataItem56.Text = "I06-Comunicaciones telefonicas"
        RadListDataItem57.Text = "I07-Comunicaciones satelitales"
        RadListDataItem58.Text = "I08-Otra maquinaria y equipo"
        RadListDataItem59.Text = "D01-Honorarios medicos, dentales y gastos hospitalarios."
        RadListDataItem60.Text = "D02-Gastos medicos por incapacidad o discapacidad"
        RadListDataItem61.Text = "D03-Gastos funerales."
        RadListDataItem62.Text = "D04-Donativos"
        RadListDataItem63.Text = "D05-Intereses reales efectivamente pagados por creditos h" &
    "ipotecarios (casa habitacion)."
        RadListDataItem64.Text = "D06-Aportaciones voluntarias al SAR."
        RadListDataItem65.Text = "D07-Primas por seguros de gastos medicos."
        RadListDataItem66.Text = "D08-Gastos de transportacion escolar obligatoria."
        RadListDataItem67.Text = "D09-Depositos en cuentas para el ahorro, primas que tengan" &
    " como base planes de pensiones."
        RadListDataItem68.Text = "D10-Pagos por servicios educativos (colegiaturas)"
        RadListDataItem69.Text = "S01-Sin obligaciones fiscales"
        Me.CmbUsocfdi.Items.Add(RadListDataItem48)
        Me.CmbUsocfdi.Items.Add(RadListDataItem49)
        Me.CmbUsocfdi.Items.Add(RadListDataItem50)
        Me.CmbUsocfdi.Items.Add(RadListDataItem51)
        Me.CmbUsocfdi.Items.Add(RadListDataItem52)
        Me.CmbUsocfdi.Items.Add(RadListDataItem53)
        Me.CmbUsocfdi.Items.Add(RadListDataItem54)
        Me.CmbUsocfdi.Items.Add(RadListDataItem55)
        Me.CmbUsocfdi.Items.Add(RadListDataItem56)
        Me.CmbUsocfdi.Items.Add(RadListDataItem57)
        Me.CmbUsocfdi.Items.Add(RadListDataItem58)
        Me.CmbUsocfdi.Items.Add(RadListDataItem59)
        Me.CmbUsocfdi.Items.Add(RadListDataItem60)
        Me.CmbUsocfdi.Items.Add(RadListDataItem61)
        Me.CmbUsocfdi.Items.Add(RadListDataItem62)
        Me.CmbUsocfdi.Items.Add(RadListDataItem63)
        Me.CmbUsocfdi.Items.Add(RadListDataItem64)
        Me.CmbUsocfdi.Items.Add(RadListDataItem65)
        Me.CmbUsocfdi.Items.Add(RadListDataItem66)
        Me.CmbUsocfdi.Items.Add(RadListDataItem67)
        Me.CmbUsocfdi.Items.Add(RadListDataItem68)
        Me.CmbUsocfdi.Items.Add(RadListDataItem69)
        Me.CmbUsocfdi.Location = New System.Drawing.Point(127, 98)
        Me.CmbUsocfdi.Name = "CmbUsocfdi"
        Me.CmbUsocfdi.Size = New System.Drawing.Size(263, 20)
        Me.CmbUsocfdi.TabIndex = 9
        Me.RadValidationProvider1.SetValidationRule(Me.CmbUsocfdi, Nothing)
        '
        'RadLabel10
        '
        Me.RadLabel10.Location = New System.Drawing.Point(19, 95)
        Me.RadLabel10.Name = "RadLabel10"
        Me.RadLabel10.Size = New System.Drawing.Size(72, 18)
        Me.RadLabel10.TabIndex = 35
        Me.RadLabel10.Text = "*Uso de CFDI"
        '
        'TexId
        '
        Me.TexId.Location = New System.Drawing.Point(37, 327)
        Me.TexId.Name = "TexId"
        Me.TexId.Size = New System.Drawing.Size(16, 18)
        Me.TexId.TabIndex = 37
        Me.TexId.Text = "Id"
        Me.TexId.Visible = False
        '
        'AltaClienteListo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 361)
        Me.Controls.Add(Me.TexId)
        Me.Controls.Add(Me.GroupFac)
        Me.Controls.Add(Me.GroupAlta2)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnAgregarCliente)
        Me.Controls.Add(Me.GroupAlta)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AltaClienteListo"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Alta de Cliente"
        CType(Me.TexName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAlta.ResumeLayout(False)
        Me.GroupAlta.PerformLayout()
        CType(Me.BtnBuscar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexRFC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbRegimen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnAgregarCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAlta2.ResumeLayout(False)
        Me.GroupAlta2.PerformLayout()
        Me.GroupFac.ResumeLayout(False)
        Me.GroupFac.PerformLayout()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexComentario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbMetodoPago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbFormaPago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbUsocfdi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadValidationProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TexName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents GroupAlta As GroupBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexAddress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexRFC As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbRegimen As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents BtnAgregarCliente As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnCancelar As Telerik.WinControls.UI.RadButton
    Friend WithEvents TexMail As Telerik.WinControls.UI.RadMaskedEditBox
    Friend WithEvents TexCP As Telerik.WinControls.UI.RadMaskedEditBox
    Friend WithEvents GroupAlta2 As GroupBox
    Friend WithEvents GroupFac As GroupBox
    Friend WithEvents CmbMetodoPago As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbFormaPago As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbUsocfdi As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents RadValidationProvider1 As Telerik.WinControls.UI.RadValidationProvider
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexComentario As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnBuscar As Telerik.WinControls.UI.RadButton
    Friend WithEvents TexId As Telerik.WinControls.UI.RadLabel
End Class
