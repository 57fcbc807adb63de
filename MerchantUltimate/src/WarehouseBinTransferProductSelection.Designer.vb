<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseBinTransferProductSelection
    Inherits Telerik.WinControls.UI.RadForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseBinTransferProductSelection))
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.Label23 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchProductName = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.CBSupplier_id = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.LblLoadComplete = New Telerik.WinControls.UI.RadLabel()
        Me.SuspendLayout()
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(73, 44)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(227, 20)
        Me.TxtSearchSellerSku.TabIndex = 17
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 13)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "SellerSku:"
        '
        'TxtSearchProductName
        '
        Me.TxtSearchProductName.Location = New System.Drawing.Point(73, 70)
        Me.TxtSearchProductName.Name = "TxtSearchProductName"
        Me.TxtSearchProductName.Size = New System.Drawing.Size(227, 20)
        Me.TxtSearchProductName.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(14, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Producto:"
        '
        'CBSupplier_id
        '
        Me.CBSupplier_id.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBSupplier_id.FormattingEnabled = True
        Me.CBSupplier_id.Location = New System.Drawing.Point(73, 12)
        Me.CBSupplier_id.Name = "CBSupplier_id"
        Me.CBSupplier_id.Size = New System.Drawing.Size(227, 21)
        Me.CBSupplier_id.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Proveedor:"
        '
        'LblLoadComplete
        '
        Me.LblLoadComplete.AutoSize = True
        Me.LblLoadComplete.Location = New System.Drawing.Point(8, 28)
        Me.LblLoadComplete.Name = "LblLoadComplete"
        Me.LblLoadComplete.Size = New System.Drawing.Size(13, 13)
        Me.LblLoadComplete.TabIndex = 18
        Me.LblLoadComplete.Text = "0"
        '
        'WarehouseBinTransferProductSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 107)
        Me.Controls.Add(Me.LblLoadComplete)
        Me.Controls.Add(Me.TxtSearchSellerSku)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TxtSearchProductName)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.CBSupplier_id)
        Me.Controls.Add(Me.Label12)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseBinTransferProductSelection"
        Me.Text = "Bin Transfer - Selector Producto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label23 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchProductName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CBSupplier_id As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LblLoadComplete As Telerik.WinControls.UI.RadLabel
End Class
