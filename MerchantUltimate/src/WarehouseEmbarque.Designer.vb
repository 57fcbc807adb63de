<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseEmbarque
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseEmbarque))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadButton1 = New Telerik.WinControls.UI.RadButton()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.tracking_number_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tracking_number_status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.tracking_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PlacasUnidadTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.OperatorNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.CarrierListCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.WarehouseIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.BatchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ErrorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.TotalCountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.TrackingNumberTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PlacasUnidadTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OperatorNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierListCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BatchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalCountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackingNumberTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadButton1)
        Me.GroupBox2.Controls.Add(Me.DataGridView2)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 147)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(960, 442)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Manifiesto"
        '
        'RadButton1
        '
        Me.RadButton1.Location = New System.Drawing.Point(886, 367)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(61, 45)
        Me.RadButton1.TabIndex = 9
        Me.RadButton1.Text = "Limpiar"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToOrderColumns = True
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tracking_number_2, Me.tracking_number_status})
        Me.DataGridView2.Location = New System.Drawing.Point(3, 351)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView2.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView2.RowTemplate.Height = 25
        Me.DataGridView2.Size = New System.Drawing.Size(863, 85)
        Me.DataGridView2.TabIndex = 1
        '
        'tracking_number_2
        '
        Me.tracking_number_2.HeaderText = "No. Guia"
        Me.tracking_number_2.Name = "tracking_number_2"
        Me.tracking_number_2.ReadOnly = True
        Me.tracking_number_2.Width = 200
        '
        'tracking_number_status
        '
        Me.tracking_number_status.HeaderText = "Estatus"
        Me.tracking_number_status.Name = "tracking_number_status"
        Me.tracking_number_status.ReadOnly = True
        Me.tracking_number_status.Width = 150
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tracking_number})
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowTemplate.Height = 25
        Me.DataGridView1.Size = New System.Drawing.Size(954, 329)
        Me.DataGridView1.TabIndex = 0
        '
        'tracking_number
        '
        Me.tracking_number.HeaderText = "No. Guia"
        Me.tracking_number.Name = "tracking_number"
        Me.tracking_number.ReadOnly = True
        Me.tracking_number.Width = 350
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PlacasUnidadTxt)
        Me.GroupBox1.Controls.Add(Me.OperatorNameTxt)
        Me.GroupBox1.Controls.Add(Me.RadLabel2)
        Me.GroupBox1.Controls.Add(Me.RadLabel1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CarrierListCB)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdCB)
        Me.GroupBox1.Controls.Add(Me.BatchTxt)
        Me.GroupBox1.Controls.Add(Me.ErrorLbl)
        Me.GroupBox1.Controls.Add(Me.TotalCountTXT)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberTXT)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(960, 147)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'PlacasUnidadTxt
        '
        Me.PlacasUnidadTxt.Location = New System.Drawing.Point(685, 113)
        Me.PlacasUnidadTxt.Name = "PlacasUnidadTxt"
        Me.PlacasUnidadTxt.ReadOnly = True
        Me.PlacasUnidadTxt.Size = New System.Drawing.Size(143, 20)
        Me.PlacasUnidadTxt.TabIndex = 14
        '
        'OperatorNameTxt
        '
        Me.OperatorNameTxt.Location = New System.Drawing.Point(685, 87)
        Me.OperatorNameTxt.Name = "OperatorNameTxt"
        Me.OperatorNameTxt.ReadOnly = True
        Me.OperatorNameTxt.Size = New System.Drawing.Size(143, 20)
        Me.OperatorNameTxt.TabIndex = 13
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(640, 114)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(39, 18)
        Me.RadLabel2.TabIndex = 17
        Me.RadLabel2.Text = "Placas:"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(622, 88)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(57, 18)
        Me.RadLabel1.TabIndex = 16
        Me.RadLabel1.Text = "Operador:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(612, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 18)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Paqueteria:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(622, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 18)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Almacen:"
        '
        'CarrierListCB
        '
        Me.CarrierListCB.DropDownAnimationEnabled = True
        Me.CarrierListCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CarrierListCB.Location = New System.Drawing.Point(679, 51)
        Me.CarrierListCB.Name = "CarrierListCB"
        Me.CarrierListCB.Size = New System.Drawing.Size(162, 20)
        Me.CarrierListCB.TabIndex = 14
        '
        'WarehouseIdCB
        '
        Me.WarehouseIdCB.DropDownAnimationEnabled = True
        Me.WarehouseIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.WarehouseIdCB.Location = New System.Drawing.Point(679, 12)
        Me.WarehouseIdCB.Name = "WarehouseIdCB"
        Me.WarehouseIdCB.Size = New System.Drawing.Size(162, 20)
        Me.WarehouseIdCB.TabIndex = 13
        '
        'BatchTxt
        '
        Me.BatchTxt.Location = New System.Drawing.Point(847, 109)
        Me.BatchTxt.Name = "BatchTxt"
        Me.BatchTxt.ReadOnly = True
        Me.BatchTxt.Size = New System.Drawing.Size(100, 20)
        Me.BatchTxt.TabIndex = 12
        '
        'ErrorLbl
        '
        Me.ErrorLbl.BackColor = System.Drawing.Color.Red
        Me.ErrorLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLbl.ForeColor = System.Drawing.Color.White
        Me.ErrorLbl.Location = New System.Drawing.Point(6, 78)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(2, 2)
        Me.ErrorLbl.TabIndex = 11
        '
        'TotalCountTXT
        '
        Me.TotalCountTXT.BackColor = System.Drawing.Color.Black
        Me.TotalCountTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalCountTXT.ForeColor = System.Drawing.Color.White
        Me.TotalCountTXT.Location = New System.Drawing.Point(848, 12)
        Me.TotalCountTXT.Name = "TotalCountTXT"
        Me.TotalCountTXT.Size = New System.Drawing.Size(100, 58)
        Me.TotalCountTXT.TabIndex = 9
        Me.TotalCountTXT.Text = "0"
        Me.TotalCountTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(848, 83)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Cerrar"
        '
        'TrackingNumberTXT
        '
        Me.TrackingNumberTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrackingNumberTXT.Location = New System.Drawing.Point(3, 12)
        Me.TrackingNumberTXT.Name = "TrackingNumberTXT"
        Me.TrackingNumberTXT.Size = New System.Drawing.Size(603, 58)
        Me.TrackingNumberTXT.TabIndex = 1
        '
        'WarehouseEmbarque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 589)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseEmbarque"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Embarque"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PlacasUnidadTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OperatorNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierListCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BatchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalCountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackingNumberTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalCountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents TrackingNumberTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BatchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents WarehouseIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents CarrierListCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents RadButton1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents tracking_number_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tracking_number_status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlacasUnidadTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents OperatorNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents tracking_number As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
