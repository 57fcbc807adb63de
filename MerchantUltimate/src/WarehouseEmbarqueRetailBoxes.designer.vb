<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseEmbarqueRetailBoxes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseEmbarqueRetailBoxes))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProductIDTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SellerSkuTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CartonQuantityTxt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MasterCartonQuantityTxt = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BatchLbl = New System.Windows.Forms.Label()
        Me.ReferenceOrderNumberLbl = New System.Windows.Forms.Label()
        Me.CodebarLbl = New System.Windows.Forms.Label()
        Me.TotalQuantityRequestedLbl = New System.Windows.Forms.Label()
        Me.ScannedQuantityLbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SKU"
        '
        'ProductIDTxt
        '
        Me.ProductIDTxt.Location = New System.Drawing.Point(15, 25)
        Me.ProductIDTxt.Name = "ProductIDTxt"
        Me.ProductIDTxt.ReadOnly = True
        Me.ProductIDTxt.Size = New System.Drawing.Size(100, 20)
        Me.ProductIDTxt.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(139, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "SellerSku:"
        '
        'SellerSkuTxt
        '
        Me.SellerSkuTxt.Location = New System.Drawing.Point(142, 25)
        Me.SellerSkuTxt.Name = "SellerSkuTxt"
        Me.SellerSkuTxt.ReadOnly = True
        Me.SellerSkuTxt.Size = New System.Drawing.Size(148, 20)
        Me.SellerSkuTxt.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Cajas:"
        '
        'CartonQuantityTxt
        '
        Me.CartonQuantityTxt.Location = New System.Drawing.Point(15, 87)
        Me.CartonQuantityTxt.Name = "CartonQuantityTxt"
        Me.CartonQuantityTxt.Size = New System.Drawing.Size(100, 20)
        Me.CartonQuantityTxt.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(139, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Piezas x Caja:"
        '
        'MasterCartonQuantityTxt
        '
        Me.MasterCartonQuantityTxt.Location = New System.Drawing.Point(142, 87)
        Me.MasterCartonQuantityTxt.Name = "MasterCartonQuantityTxt"
        Me.MasterCartonQuantityTxt.Size = New System.Drawing.Size(100, 20)
        Me.MasterCartonQuantityTxt.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(215, 138)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Guardar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BatchLbl
        '
        Me.BatchLbl.AutoSize = True
        Me.BatchLbl.Location = New System.Drawing.Point(12, 143)
        Me.BatchLbl.Name = "BatchLbl"
        Me.BatchLbl.Size = New System.Drawing.Size(13, 13)
        Me.BatchLbl.TabIndex = 9
        Me.BatchLbl.Text = "0"
        Me.BatchLbl.Visible = False
        '
        'ReferenceOrderNumberLbl
        '
        Me.ReferenceOrderNumberLbl.AutoSize = True
        Me.ReferenceOrderNumberLbl.Location = New System.Drawing.Point(13, 167)
        Me.ReferenceOrderNumberLbl.Name = "ReferenceOrderNumberLbl"
        Me.ReferenceOrderNumberLbl.Size = New System.Drawing.Size(13, 13)
        Me.ReferenceOrderNumberLbl.TabIndex = 10
        Me.ReferenceOrderNumberLbl.Text = "0"
        Me.ReferenceOrderNumberLbl.Visible = False
        '
        'CodebarLbl
        '
        Me.CodebarLbl.AutoSize = True
        Me.CodebarLbl.Location = New System.Drawing.Point(13, 120)
        Me.CodebarLbl.Name = "CodebarLbl"
        Me.CodebarLbl.Size = New System.Drawing.Size(13, 13)
        Me.CodebarLbl.TabIndex = 11
        Me.CodebarLbl.Text = "0"
        Me.CodebarLbl.Visible = False
        '
        'TotalQuantityRequestedLbl
        '
        Me.TotalQuantityRequestedLbl.AutoSize = True
        Me.TotalQuantityRequestedLbl.Location = New System.Drawing.Point(154, 167)
        Me.TotalQuantityRequestedLbl.Name = "TotalQuantityRequestedLbl"
        Me.TotalQuantityRequestedLbl.Size = New System.Drawing.Size(13, 13)
        Me.TotalQuantityRequestedLbl.TabIndex = 12
        Me.TotalQuantityRequestedLbl.Text = "0"
        Me.TotalQuantityRequestedLbl.Visible = False
        '
        'ScannedQuantityLbl
        '
        Me.ScannedQuantityLbl.AutoSize = True
        Me.ScannedQuantityLbl.Location = New System.Drawing.Point(172, 167)
        Me.ScannedQuantityLbl.Name = "ScannedQuantityLbl"
        Me.ScannedQuantityLbl.Size = New System.Drawing.Size(13, 13)
        Me.ScannedQuantityLbl.TabIndex = 13
        Me.ScannedQuantityLbl.Text = "0"
        Me.ScannedQuantityLbl.Visible = False
        '
        'WarehouseEmbarqueRetailBoxes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(308, 192)
        Me.Controls.Add(Me.ScannedQuantityLbl)
        Me.Controls.Add(Me.TotalQuantityRequestedLbl)
        Me.Controls.Add(Me.CodebarLbl)
        Me.Controls.Add(Me.ReferenceOrderNumberLbl)
        Me.Controls.Add(Me.BatchLbl)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MasterCartonQuantityTxt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CartonQuantityTxt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SellerSkuTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProductIDTxt)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseEmbarqueRetailBoxes"
        Me.Text = "Piezas x Caja"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents ProductIDTxt As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents SellerSkuTxt As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents CartonQuantityTxt As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents MasterCartonQuantityTxt As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents BatchLbl As Label
    Friend WithEvents ReferenceOrderNumberLbl As Label
    Friend WithEvents CodebarLbl As Label
    Friend WithEvents TotalQuantityRequestedLbl As Label
    Friend WithEvents ScannedQuantityLbl As Label
End Class
