<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehousePickingList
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
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehousePickingList))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.WarehouseIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.chb_FilterByDate = New Telerik.WinControls.UI.RadCheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ActionMerchantCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 111)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(872, 377)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 18)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(866, 356)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdCB)
        Me.GroupBox1.Controls.Add(Me.chb_FilterByDate)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.SearchTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(872, 111)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 18)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Almacen:"
        '
        'WarehouseIdCB
        '
        Me.WarehouseIdCB.DropDownAnimationEnabled = True
        Me.WarehouseIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.WarehouseIdCB.Location = New System.Drawing.Point(65, 42)
        Me.WarehouseIdCB.Name = "WarehouseIdCB"
        Me.WarehouseIdCB.Size = New System.Drawing.Size(121, 20)
        Me.WarehouseIdCB.TabIndex = 38
        '
        'chb_FilterByDate
        '
        Me.chb_FilterByDate.Location = New System.Drawing.Point(333, 15)
        Me.chb_FilterByDate.Name = "chb_FilterByDate"
        Me.chb_FilterByDate.Size = New System.Drawing.Size(15, 15)
        Me.chb_FilterByDate.TabIndex = 37
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(401, 39)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker2.TabIndex = 36
        Me.DateTimePicker2.Value = New Date(2018, 2, 12, 13, 58, 14, 0)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(357, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 18)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Hasta:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(354, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 18)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Desde:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(401, 13)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker1.TabIndex = 33
        Me.DateTimePicker1.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ActionMerchantCB)
        Me.GroupBox5.Controls.Add(Me.Button2)
        Me.GroupBox5.Location = New System.Drawing.Point(610, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(250, 92)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciones Merchant"
        '
        'ActionMerchantCB
        '
        Me.ActionMerchantCB.DropDownAnimationEnabled = True
        Me.ActionMerchantCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem8.Text = "Imprimir"
        RadListDataItem9.Text = "Exportar"
        RadListDataItem10.Text = "ExportarDetalle"
        RadListDataItem11.Text = "Asignar Batch Adicional"
        RadListDataItem12.Text = "ImprimirRetail"
        Me.ActionMerchantCB.Items.Add(RadListDataItem8)
        Me.ActionMerchantCB.Items.Add(RadListDataItem9)
        Me.ActionMerchantCB.Items.Add(RadListDataItem10)
        Me.ActionMerchantCB.Items.Add(RadListDataItem11)
        Me.ActionMerchantCB.Items.Add(RadListDataItem12)
        Me.ActionMerchantCB.Location = New System.Drawing.Point(6, 17)
        Me.ActionMerchantCB.Name = "ActionMerchantCB"
        Me.ActionMerchantCB.Size = New System.Drawing.Size(180, 20)
        Me.ActionMerchantCB.TabIndex = 4
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(192, 16)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(51, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Aplicar"
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.Location = New System.Drawing.Point(555, 82)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(517, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 21)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Buscar"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(65, 12)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(121, 20)
        Me.SearchTxt.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        '
        'WarehousePickingList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(872, 488)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehousePickingList"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Listado de Piqueo"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarehouseIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
End Class
