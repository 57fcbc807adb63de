<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BalancesMK
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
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
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BalancesMK))
        Me.grpmk = New System.Windows.Forms.GroupBox()
        Me.labelPeriodo = New Telerik.WinControls.UI.RadLabel()
        Me.CmbAño = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.CmbMes = New Telerik.WinControls.UI.RadDropDownList()
        Me.BtnBucar = New Telerik.WinControls.UI.RadButton()
        Me.Img05 = New System.Windows.Forms.PictureBox()
        Me.Img04 = New System.Windows.Forms.PictureBox()
        Me.Img03 = New System.Windows.Forms.PictureBox()
        Me.Img02 = New System.Windows.Forms.PictureBox()
        Me.Img01 = New System.Windows.Forms.PictureBox()
        Me.BtnProcesar = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnFile5 = New Telerik.WinControls.UI.RadButton()
        Me.TexBill = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnFile4 = New Telerik.WinControls.UI.RadButton()
        Me.TexCobr = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnFile3 = New Telerik.WinControls.UI.RadButton()
        Me.TexTrans = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnFile2 = New Telerik.WinControls.UI.RadButton()
        Me.TexLib = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnFile1 = New Telerik.WinControls.UI.RadButton()
        Me.TexMov = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnLimpiar = New Telerik.WinControls.UI.RadButton()
        Me.dtpfechafin = New System.Windows.Forms.DateTimePicker()
        Me.lblfechafin = New Telerik.WinControls.UI.RadLabel()
        Me.dtpfechainicio = New System.Windows.Forms.DateTimePicker()
        Me.lblfechaInicio = New Telerik.WinControls.UI.RadLabel()
        Me.lnlmk = New Telerik.WinControls.UI.RadLabel()
        Me.customerCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DataGridProduct = New System.Windows.Forms.DataGridView()
        Me.grpmk.SuspendLayout()
        CType(Me.labelPeriodo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbAño, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbMes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnBucar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Img05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Img04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Img03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Img02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Img01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnProcesar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnFile5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexBill, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnFile4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexCobr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnFile3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnFile2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexLib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnFile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexMov, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnLimpiar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblfechafin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblfechaInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnlmk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.customerCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpmk
        '
        Me.grpmk.Controls.Add(Me.labelPeriodo)
        Me.grpmk.Controls.Add(Me.CmbAño)
        Me.grpmk.Controls.Add(Me.RadLabel6)
        Me.grpmk.Controls.Add(Me.CmbMes)
        Me.grpmk.Controls.Add(Me.BtnBucar)
        Me.grpmk.Controls.Add(Me.Img05)
        Me.grpmk.Controls.Add(Me.Img04)
        Me.grpmk.Controls.Add(Me.Img03)
        Me.grpmk.Controls.Add(Me.Img02)
        Me.grpmk.Controls.Add(Me.Img01)
        Me.grpmk.Controls.Add(Me.BtnProcesar)
        Me.grpmk.Controls.Add(Me.RadLabel3)
        Me.grpmk.Controls.Add(Me.RadLabel4)
        Me.grpmk.Controls.Add(Me.RadLabel5)
        Me.grpmk.Controls.Add(Me.RadLabel2)
        Me.grpmk.Controls.Add(Me.RadLabel1)
        Me.grpmk.Controls.Add(Me.BtnFile5)
        Me.grpmk.Controls.Add(Me.TexBill)
        Me.grpmk.Controls.Add(Me.BtnFile4)
        Me.grpmk.Controls.Add(Me.TexCobr)
        Me.grpmk.Controls.Add(Me.BtnFile3)
        Me.grpmk.Controls.Add(Me.TexTrans)
        Me.grpmk.Controls.Add(Me.BtnFile2)
        Me.grpmk.Controls.Add(Me.TexLib)
        Me.grpmk.Controls.Add(Me.BtnFile1)
        Me.grpmk.Controls.Add(Me.TexMov)
        Me.grpmk.Controls.Add(Me.BtnLimpiar)
        Me.grpmk.Controls.Add(Me.dtpfechafin)
        Me.grpmk.Controls.Add(Me.lblfechafin)
        Me.grpmk.Controls.Add(Me.dtpfechainicio)
        Me.grpmk.Controls.Add(Me.lblfechaInicio)
        Me.grpmk.Controls.Add(Me.lnlmk)
        Me.grpmk.Controls.Add(Me.customerCB)
        Me.grpmk.Controls.Add(Me.RadLabel8)
        Me.grpmk.Controls.Add(Me.RadLabel7)
        Me.grpmk.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpmk.Location = New System.Drawing.Point(0, 0)
        Me.grpmk.Name = "grpmk"
        Me.grpmk.Size = New System.Drawing.Size(1151, 213)
        Me.grpmk.TabIndex = 2
        Me.grpmk.TabStop = False
        '
        'labelPeriodo
        '
        Me.labelPeriodo.Location = New System.Drawing.Point(403, 188)
        Me.labelPeriodo.Name = "labelPeriodo"
        Me.labelPeriodo.Size = New System.Drawing.Size(15, 18)
        Me.labelPeriodo.TabIndex = 95
        Me.labelPeriodo.Text = "//"
        '
        'CmbAño
        '
        Me.CmbAño.DropDownAnimationEnabled = True
        Me.CmbAño.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "2022"
        RadListDataItem2.Text = "2023"
        RadListDataItem3.Text = "2024"
        RadListDataItem4.Text = "2025"
        RadListDataItem5.Text = "2026"
        RadListDataItem6.Text = "2027"
        Me.CmbAño.Items.Add(RadListDataItem1)
        Me.CmbAño.Items.Add(RadListDataItem2)
        Me.CmbAño.Items.Add(RadListDataItem3)
        Me.CmbAño.Items.Add(RadListDataItem4)
        Me.CmbAño.Items.Add(RadListDataItem5)
        Me.CmbAño.Items.Add(RadListDataItem6)
        Me.CmbAño.Location = New System.Drawing.Point(502, 165)
        Me.CmbAño.Name = "CmbAño"
        Me.CmbAño.Size = New System.Drawing.Size(88, 20)
        Me.CmbAño.TabIndex = 92
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(310, 167)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(81, 18)
        Me.RadLabel6.TabIndex = 91
        Me.RadLabel6.Text = "Billing Periodo:"
        '
        'CmbMes
        '
        Me.CmbMes.DropDownAnimationEnabled = True
        Me.CmbMes.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem7.Text = "01-Enero"
        RadListDataItem8.Text = "02-Febrero"
        RadListDataItem9.Text = "03-Marzo"
        RadListDataItem10.Text = "04-Abril"
        RadListDataItem11.Text = "05-Mayo"
        RadListDataItem12.Text = "06-Junio"
        RadListDataItem13.Text = "07-Julio"
        RadListDataItem14.Text = "08-Agosto"
        RadListDataItem15.Text = "09-Septiembre"
        RadListDataItem16.Text = "10-Octubre"
        RadListDataItem17.Text = "11-Noviembre"
        RadListDataItem18.Text = "12-Diciembre"
        Me.CmbMes.Items.Add(RadListDataItem7)
        Me.CmbMes.Items.Add(RadListDataItem8)
        Me.CmbMes.Items.Add(RadListDataItem9)
        Me.CmbMes.Items.Add(RadListDataItem10)
        Me.CmbMes.Items.Add(RadListDataItem11)
        Me.CmbMes.Items.Add(RadListDataItem12)
        Me.CmbMes.Items.Add(RadListDataItem13)
        Me.CmbMes.Items.Add(RadListDataItem14)
        Me.CmbMes.Items.Add(RadListDataItem15)
        Me.CmbMes.Items.Add(RadListDataItem16)
        Me.CmbMes.Items.Add(RadListDataItem17)
        Me.CmbMes.Items.Add(RadListDataItem18)
        Me.CmbMes.Location = New System.Drawing.Point(393, 165)
        Me.CmbMes.Name = "CmbMes"
        Me.CmbMes.Size = New System.Drawing.Size(88, 20)
        Me.CmbMes.TabIndex = 90
        '
        'BtnBucar
        '
        Me.BtnBucar.Image = My.Resources.if_Find_132785
        Me.BtnBucar.Location = New System.Drawing.Point(6, 158)
        Me.BtnBucar.Name = "BtnBucar"
        Me.BtnBucar.Size = New System.Drawing.Size(108, 21)
        Me.BtnBucar.TabIndex = 89
        Me.BtnBucar.Text = "Buscar        "
        Me.BtnBucar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'Img05
        '
        Me.Img05.Location = New System.Drawing.Point(1065, 149)
        Me.Img05.Name = "Img05"
        Me.Img05.Size = New System.Drawing.Size(49, 36)
        Me.Img05.TabIndex = 96
        Me.Img05.TabStop = False
        '
        'Img04
        '
        Me.Img04.Location = New System.Drawing.Point(1065, 149)
        Me.Img04.Name = "Img04"
        Me.Img04.Size = New System.Drawing.Size(49, 36)
        Me.Img04.TabIndex = 97
        Me.Img04.TabStop = False
        '
        'Img03
        '
        Me.Img03.Location = New System.Drawing.Point(1065, 149)
        Me.Img03.Name = "Img03"
        Me.Img03.Size = New System.Drawing.Size(49, 36)
        Me.Img03.TabIndex = 98
        Me.Img03.TabStop = False
        '
        'Img02
        '
        Me.Img02.Location = New System.Drawing.Point(1065, 149)
        Me.Img02.Name = "Img02"
        Me.Img02.Size = New System.Drawing.Size(49, 36)
        Me.Img02.TabIndex = 99
        Me.Img02.TabStop = False
        '
        'Img01
        '
        Me.Img01.Location = New System.Drawing.Point(1065, 149)
        Me.Img01.Name = "Img01"
        Me.Img01.Size = New System.Drawing.Size(49, 36)
        Me.Img01.TabIndex = 100
        Me.Img01.TabStop = False
        '
        'BtnProcesar
        '
        Me.BtnProcesar.Enabled = False
        Me.BtnProcesar.Image = My.Resources.disk
        Me.BtnProcesar.Location = New System.Drawing.Point(902, 102)
        Me.BtnProcesar.Name = "BtnProcesar"
        Me.BtnProcesar.Size = New System.Drawing.Size(108, 21)
        Me.BtnProcesar.TabIndex = 83
        Me.BtnProcesar.Text = "Procesar        "
        Me.BtnProcesar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(310, 129)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(39, 18)
        Me.RadLabel3.TabIndex = 82
        Me.RadLabel3.Text = "Billing:"
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(310, 103)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(44, 18)
        Me.RadLabel4.TabIndex = 82
        Me.RadLabel4.Text = "Cobros:"
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(310, 77)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(78, 18)
        Me.RadLabel5.TabIndex = 82
        Me.RadLabel5.Text = "Transacciones:"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(310, 50)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(71, 18)
        Me.RadLabel2.TabIndex = 81
        Me.RadLabel2.Text = "Liberaciones:"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(310, 22)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(74, 18)
        Me.RadLabel1.TabIndex = 80
        Me.RadLabel1.Text = "Movimientos:"
        '
        'BtnFile5
        '
        Me.BtnFile5.Image = My.Resources.page_add
        Me.BtnFile5.Location = New System.Drawing.Point(602, 126)
        Me.BtnFile5.Name = "BtnFile5"
        Me.BtnFile5.Size = New System.Drawing.Size(19, 21)
        Me.BtnFile5.TabIndex = 79
        Me.BtnFile5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexBill
        '
        Me.TexBill.Location = New System.Drawing.Point(393, 126)
        Me.TexBill.Name = "TexBill"
        Me.TexBill.ReadOnly = True
        Me.TexBill.Size = New System.Drawing.Size(197, 20)
        Me.TexBill.TabIndex = 78
        '
        'BtnFile4
        '
        Me.BtnFile4.Image = My.Resources.page_add
        Me.BtnFile4.Location = New System.Drawing.Point(602, 100)
        Me.BtnFile4.Name = "BtnFile4"
        Me.BtnFile4.Size = New System.Drawing.Size(19, 21)
        Me.BtnFile4.TabIndex = 77
        Me.BtnFile4.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexCobr
        '
        Me.TexCobr.Location = New System.Drawing.Point(393, 100)
        Me.TexCobr.Name = "TexCobr"
        Me.TexCobr.ReadOnly = True
        Me.TexCobr.Size = New System.Drawing.Size(197, 20)
        Me.TexCobr.TabIndex = 76
        '
        'BtnFile3
        '
        Me.BtnFile3.Image = My.Resources.page_add
        Me.BtnFile3.Location = New System.Drawing.Point(602, 74)
        Me.BtnFile3.Name = "BtnFile3"
        Me.BtnFile3.Size = New System.Drawing.Size(19, 21)
        Me.BtnFile3.TabIndex = 75
        Me.BtnFile3.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexTrans
        '
        Me.TexTrans.Location = New System.Drawing.Point(393, 74)
        Me.TexTrans.Name = "TexTrans"
        Me.TexTrans.ReadOnly = True
        Me.TexTrans.Size = New System.Drawing.Size(197, 20)
        Me.TexTrans.TabIndex = 74
        '
        'BtnFile2
        '
        Me.BtnFile2.Image = My.Resources.page_add
        Me.BtnFile2.Location = New System.Drawing.Point(602, 48)
        Me.BtnFile2.Name = "BtnFile2"
        Me.BtnFile2.Size = New System.Drawing.Size(19, 21)
        Me.BtnFile2.TabIndex = 73
        Me.BtnFile2.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexLib
        '
        Me.TexLib.Location = New System.Drawing.Point(393, 48)
        Me.TexLib.Name = "TexLib"
        Me.TexLib.ReadOnly = True
        Me.TexLib.Size = New System.Drawing.Size(197, 20)
        Me.TexLib.TabIndex = 72
        '
        'BtnFile1
        '
        Me.BtnFile1.Image = My.Resources.page_add
        Me.BtnFile1.Location = New System.Drawing.Point(602, 21)
        Me.BtnFile1.Name = "BtnFile1"
        Me.BtnFile1.Size = New System.Drawing.Size(19, 21)
        Me.BtnFile1.TabIndex = 71
        Me.BtnFile1.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'TexMov
        '
        Me.TexMov.Location = New System.Drawing.Point(393, 21)
        Me.TexMov.Name = "TexMov"
        Me.TexMov.ReadOnly = True
        Me.TexMov.Size = New System.Drawing.Size(197, 20)
        Me.TexMov.TabIndex = 70
        '
        'BtnLimpiar
        '
        Me.BtnLimpiar.Image = My.Resources.disk
        Me.BtnLimpiar.Location = New System.Drawing.Point(902, 47)
        Me.BtnLimpiar.Name = "BtnLimpiar"
        Me.BtnLimpiar.Size = New System.Drawing.Size(108, 21)
        Me.BtnLimpiar.TabIndex = 69
        Me.BtnLimpiar.Text = "Limpiar y Cargar"
        Me.BtnLimpiar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpfechafin
        '
        Me.dtpfechafin.CustomFormat = "yyyy/MM/dd"
        Me.dtpfechafin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpfechafin.Location = New System.Drawing.Point(82, 67)
        Me.dtpfechafin.MinDate = New Date(2022, 1, 1, 0, 0, 0, 0)
        Me.dtpfechafin.Name = "dtpfechafin"
        Me.dtpfechafin.Size = New System.Drawing.Size(130, 20)
        Me.dtpfechafin.TabIndex = 8
        Me.dtpfechafin.Value = New Date(2023, 8, 9, 0, 0, 0, 0)
        '
        'lblfechafin
        '
        Me.lblfechafin.Location = New System.Drawing.Point(18, 67)
        Me.lblfechafin.Name = "lblfechafin"
        Me.lblfechafin.Size = New System.Drawing.Size(53, 18)
        Me.lblfechafin.TabIndex = 7
        Me.lblfechafin.Text = "Fecha fin:"
        '
        'dtpfechainicio
        '
        Me.dtpfechainicio.CustomFormat = "yyyy/MM/dd"
        Me.dtpfechainicio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpfechainicio.Location = New System.Drawing.Point(82, 41)
        Me.dtpfechainicio.MinDate = New Date(2022, 1, 1, 0, 0, 0, 0)
        Me.dtpfechainicio.Name = "dtpfechainicio"
        Me.dtpfechainicio.Size = New System.Drawing.Size(130, 20)
        Me.dtpfechainicio.TabIndex = 6
        Me.dtpfechainicio.Value = New Date(2023, 8, 9, 0, 0, 0, 0)
        '
        'lblfechaInicio
        '
        Me.lblfechaInicio.Location = New System.Drawing.Point(17, 41)
        Me.lblfechaInicio.Name = "lblfechaInicio"
        Me.lblfechaInicio.Size = New System.Drawing.Size(67, 18)
        Me.lblfechaInicio.TabIndex = 5
        Me.lblfechaInicio.Text = "Fecha Inicio:"
        '
        'lnlmk
        '
        Me.lnlmk.Location = New System.Drawing.Point(6, 17)
        Me.lnlmk.Name = "lnlmk"
        Me.lnlmk.Size = New System.Drawing.Size(70, 18)
        Me.lnlmk.TabIndex = 3
        Me.lnlmk.Text = "Marketplace:"
        Me.lnlmk.Visible = False
        '
        'customerCB
        '
        Me.customerCB.DropDownAnimationEnabled = True
        Me.customerCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.customerCB.Location = New System.Drawing.Point(82, 15)
        Me.customerCB.Name = "customerCB"
        Me.customerCB.Size = New System.Drawing.Size(130, 20)
        Me.customerCB.TabIndex = 2
        Me.customerCB.Visible = False
        '
        'RadLabel8
        '
        Me.RadLabel8.Location = New System.Drawing.Point(528, 149)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(27, 18)
        Me.RadLabel8.TabIndex = 94
        Me.RadLabel8.Text = "Año"
        '
        'RadLabel7
        '
        Me.RadLabel7.Location = New System.Drawing.Point(414, 149)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(27, 18)
        Me.RadLabel7.TabIndex = 93
        Me.RadLabel7.Text = "Mes"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'DataGridProduct
        '
        Me.DataGridProduct.AllowUserToAddRows = False
        Me.DataGridProduct.AllowUserToDeleteRows = False
        Me.DataGridProduct.AllowUserToResizeColumns = False
        Me.DataGridProduct.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridProduct.Location = New System.Drawing.Point(0, 213)
        Me.DataGridProduct.Name = "DataGridProduct"
        Me.DataGridProduct.Size = New System.Drawing.Size(1151, 309)
        Me.DataGridProduct.TabIndex = 3
        '
        'BalancesMK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1151, 522)
        Me.Controls.Add(Me.DataGridProduct)
        Me.Controls.Add(Me.grpmk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BalancesMK"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Balances por Mercado Libre"
        Me.grpmk.ResumeLayout(False)
        Me.grpmk.PerformLayout()
        CType(Me.labelPeriodo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbAño, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbMes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnBucar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Img05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Img04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Img03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Img02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Img01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnProcesar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnFile5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexBill, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnFile4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexCobr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnFile3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexTrans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnFile2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexLib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnFile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexMov, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnLimpiar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblfechafin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblfechaInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnlmk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.customerCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpmk As GroupBox
    Friend WithEvents lblfechaInicio As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lnlmk As Telerik.WinControls.UI.RadLabel
    Friend WithEvents customerCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents dtpfechainicio As DateTimePicker
    Friend WithEvents dtpfechafin As DateTimePicker
    Friend WithEvents lblfechafin As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnLimpiar As Telerik.WinControls.UI.RadButton
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents BtnFile1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TexMov As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnFile5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TexBill As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnFile4 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TexCobr As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnFile3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TexTrans As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnFile2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TexLib As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Img05 As PictureBox
    Friend WithEvents Img04 As PictureBox
    Friend WithEvents Img03 As PictureBox
    Friend WithEvents Img02 As PictureBox
    Friend WithEvents Img01 As PictureBox
    Friend WithEvents BtnProcesar As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnBucar As Telerik.WinControls.UI.RadButton
    Friend WithEvents DataGridProduct As DataGridView
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbAño As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CmbMes As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents labelPeriodo As Telerik.WinControls.UI.RadLabel
End Class
