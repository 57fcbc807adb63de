<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ShippmentList
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipmentFormCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.cbototalguias = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.btnCreateLabel = New Telerik.WinControls.UI.RadButton()
        Me.SaleOrderIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ProductIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewSrEnvios = New System.Windows.Forms.DataGridView()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.provider = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.service_level_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.days = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_pricing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ProductIdLbl)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdLbl)
        Me.GroupBox1.Controls.Add(Me.btnCreateLabel)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.cbototalguias)
        Me.GroupBox1.Controls.Add(Me.RadLabel1)
        Me.GroupBox1.Controls.Add(Me.ShipmentFormCB)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(700, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Origen:"
        '
        'ShipmentFormCB
        '
        Me.ShipmentFormCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ShipmentFormCB.Location = New System.Drawing.Point(58, 20)
        Me.ShipmentFormCB.Name = "ShipmentFormCB"
        Me.ShipmentFormCB.Size = New System.Drawing.Size(150, 20)
        Me.ShipmentFormCB.TabIndex = 2
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(220, 22)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(75, 18)
        Me.RadLabel1.TabIndex = 3
        Me.RadLabel1.Text = "Total a Crear"
        '
        'cbototalguias
        '
        Me.cbototalguias.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbototalguias.Location = New System.Drawing.Point(300, 20)
        Me.cbototalguias.Name = "cbototalguias"
        Me.cbototalguias.Items.Add("1")
        Me.cbototalguias.Items.Add("2")
        Me.cbototalguias.Items.Add("3")
        Me.cbototalguias.Items.Add("4")
        Me.cbototalguias.Items.Add("5")
        Me.cbototalguias.Items.Add("6")
        Me.cbototalguias.Items.Add("7")
        Me.cbototalguias.Items.Add("8")
        Me.cbototalguias.Items.Add("9")
        Me.cbototalguias.Items.Add("10")
        Me.cbototalguias.Size = New System.Drawing.Size(50, 20)
        Me.cbototalguias.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(365, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Cotizar"
        '
        'btnCreateLabel
        '
        Me.btnCreateLabel.Location = New System.Drawing.Point(450, 18)
        Me.btnCreateLabel.Name = "btnCreateLabel"
        Me.btnCreateLabel.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateLabel.TabIndex = 6
        Me.btnCreateLabel.Text = "Crear Guia"
        '
        'SaleOrderIdLbl
        '
        Me.SaleOrderIdLbl.Location = New System.Drawing.Point(540, 22)
        Me.SaleOrderIdLbl.Name = "SaleOrderIdLbl"
        Me.SaleOrderIdLbl.Size = New System.Drawing.Size(60, 18)
        Me.SaleOrderIdLbl.TabIndex = 7
        Me.SaleOrderIdLbl.Text = "0"
        '
        'ProductIdLbl
        '
        Me.ProductIdLbl.Location = New System.Drawing.Point(610, 22)
        Me.ProductIdLbl.Name = "ProductIdLbl"
        Me.ProductIdLbl.Size = New System.Drawing.Size(60, 18)
        Me.ProductIdLbl.TabIndex = 8
        Me.ProductIdLbl.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridViewSrEnvios)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(700, 300)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados: 0"
        '
        'DataGridViewSrEnvios
        '
        Me.DataGridViewSrEnvios.AllowUserToAddRows = False
        Me.DataGridViewSrEnvios.AllowUserToDeleteRows = False
        Me.DataGridViewSrEnvios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSrEnvios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.provider, Me.service_level_name, Me.days, Me.total_pricing, Me.id_rate})
        Me.DataGridViewSrEnvios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewSrEnvios.Location = New System.Drawing.Point(3, 16)
        Me.DataGridViewSrEnvios.Name = "DataGridViewSrEnvios"
        Me.DataGridViewSrEnvios.Size = New System.Drawing.Size(694, 281)
        Me.DataGridViewSrEnvios.TabIndex = 10
        '
        'chk
        '
        Me.chk.HeaderText = "chk"
        Me.chk.Name = "chk"
        '
        'provider
        '
        Me.provider.HeaderText = "Proveedor"
        Me.provider.Name = "provider"
        Me.provider.ReadOnly = True
        '
        'service_level_name
        '
        Me.service_level_name.HeaderText = "Servicio"
        Me.service_level_name.Name = "service_level_name"
        Me.service_level_name.ReadOnly = True
        '
        'days
        '
        Me.days.HeaderText = "Dias"
        Me.days.Name = "days"
        Me.days.ReadOnly = True
        '
        'total_pricing
        '
        Me.total_pricing.HeaderText = "Importe"
        Me.total_pricing.Name = "total_pricing"
        Me.total_pricing.ReadOnly = True
        '
        'id_rate
        '
        Me.id_rate.HeaderText = "id_rate"
        Me.id_rate.Name = "id_rate"
        Me.id_rate.ReadOnly = True
        '
        'ShippmentList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 355)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ShippmentList"
        Me.Text = "Guias"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShipmentFormCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cbototalguias As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCreateLabel As Telerik.WinControls.UI.RadButton
    Friend WithEvents SaleOrderIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewSrEnvios As System.Windows.Forms.DataGridView
    Friend WithEvents chk As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents provider As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents service_level_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents days As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents total_pricing As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents id_rate As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
