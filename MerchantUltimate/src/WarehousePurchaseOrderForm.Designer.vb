<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WarehousePurchaseOrderForm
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.PurchaseOrderIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 90)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(780, 350)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(774, 331)
        Me.DataGridView1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PurchaseOrderIdTXT)
        Me.GroupBox1.Controls.Add(Me.SourceLBL)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.SupplierLbl)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ReferenceLbl)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.StatusLbl)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(780, 90)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Orden de Compra"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "#PO_iD:"
        '
        'PurchaseOrderIdTXT
        '
        Me.PurchaseOrderIdTXT.Location = New System.Drawing.Point(80, 19)
        Me.PurchaseOrderIdTXT.Name = "PurchaseOrderIdTXT"
        Me.PurchaseOrderIdTXT.Size = New System.Drawing.Size(80, 20)
        Me.PurchaseOrderIdTXT.TabIndex = 4
        Me.PurchaseOrderIdTXT.ReadOnly = True
        '
        'SourceLBL
        '
        Me.SourceLBL.AutoSize = True
        Me.SourceLBL.Location = New System.Drawing.Point(170, 22)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Size = New System.Drawing.Size(13, 13)
        Me.SourceLBL.TabIndex = 5
        Me.SourceLBL.Text = "1"
        Me.SourceLBL.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Proveedor:"
        '
        'SupplierLbl
        '
        Me.SupplierLbl.AutoSize = True
        Me.SupplierLbl.Location = New System.Drawing.Point(265, 22)
        Me.SupplierLbl.Name = "SupplierLbl"
        Me.SupplierLbl.Size = New System.Drawing.Size(16, 13)
        Me.SupplierLbl.TabIndex = 7
        Me.SupplierLbl.Text = "..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Referencia:"
        '
        'ReferenceLbl
        '
        Me.ReferenceLbl.AutoSize = True
        Me.ReferenceLbl.Location = New System.Drawing.Point(80, 52)
        Me.ReferenceLbl.Name = "ReferenceLbl"
        Me.ReferenceLbl.Size = New System.Drawing.Size(16, 13)
        Me.ReferenceLbl.TabIndex = 9
        Me.ReferenceLbl.Text = "..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(200, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Estatus:"
        '
        'StatusLbl
        '
        Me.StatusLbl.AutoSize = True
        Me.StatusLbl.Location = New System.Drawing.Point(265, 52)
        Me.StatusLbl.Name = "StatusLbl"
        Me.StatusLbl.Size = New System.Drawing.Size(16, 13)
        Me.StatusLbl.TabIndex = 11
        Me.StatusLbl.Text = "..."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(690, 47)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Recibir"
        '
        'WarehousePurchaseOrderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 440)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "WarehousePurchaseOrderForm"
        Me.Text = "Recepción Orden de Compra"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PurchaseOrderIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
End Class
