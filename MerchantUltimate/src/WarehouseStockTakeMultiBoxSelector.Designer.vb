<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseStockTakeMultiBoxSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseStockTakeMultiBoxSelector))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BoxQuantitySelectorCB = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BoxQuantityMaxLbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(47, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Numero de Caja"
        '
        'BoxQuantitySelectorCB
        '
        Me.BoxQuantitySelectorCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BoxQuantitySelectorCB.FormattingEnabled = True
        Me.BoxQuantitySelectorCB.Location = New System.Drawing.Point(55, 48)
        Me.BoxQuantitySelectorCB.Name = "BoxQuantitySelectorCB"
        Me.BoxQuantitySelectorCB.Size = New System.Drawing.Size(121, 21)
        Me.BoxQuantitySelectorCB.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(78, 78)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Aceptar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BoxQuantityMaxLbl
        '
        Me.BoxQuantityMaxLbl.AutoSize = True
        Me.BoxQuantityMaxLbl.Location = New System.Drawing.Point(13, 87)
        Me.BoxQuantityMaxLbl.Name = "BoxQuantityMaxLbl"
        Me.BoxQuantityMaxLbl.Size = New System.Drawing.Size(13, 13)
        Me.BoxQuantityMaxLbl.TabIndex = 3
        Me.BoxQuantityMaxLbl.Text = "0"
        Me.BoxQuantityMaxLbl.Visible = False
        '
        'WarehouseStockTakeMultiBoxSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(229, 129)
        Me.Controls.Add(Me.BoxQuantityMaxLbl)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BoxQuantitySelectorCB)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseStockTakeMultiBoxSelector"
        Me.Text = "Multicaja"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents BoxQuantitySelectorCB As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents BoxQuantityMaxLbl As Label
End Class
