<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SaleOrderDetailChangeChannelStatus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaleOrderDetailChangeChannelStatus))
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.NewChannelStatus = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.SaleOrderIDTxt = New Telerik.WinControls.UI.RadLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(44, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Estatus Canal:"
        '
        'NewChannelStatus
        '
        Me.NewChannelStatus.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.NewChannelStatus.FormattingEnabled = True
        Me.NewChannelStatus.Items.AddRange(New String() {"ready_to_ship", "pending", "shipped", "to_be_agreed", "delivered"})
        Me.NewChannelStatus.Location = New System.Drawing.Point(16, 25)
        Me.NewChannelStatus.Name = "NewChannelStatus"
        Me.NewChannelStatus.Size = New System.Drawing.Size(130, 21)
        Me.NewChannelStatus.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(45, 52)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Aceptar"
        '
        'SaleOrderIDTxt
        '
        Me.SaleOrderIDTxt.AutoSize = True
        Me.SaleOrderIDTxt.Location = New System.Drawing.Point(133, 62)
        Me.SaleOrderIDTxt.Name = "SaleOrderIDTxt"
        Me.SaleOrderIDTxt.Size = New System.Drawing.Size(13, 13)
        Me.SaleOrderIDTxt.TabIndex = 3
        Me.SaleOrderIDTxt.Text = "0"
        Me.SaleOrderIDTxt.Visible = False
        '
        'SaleOrderDetailChangeChannelStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(168, 86)
        Me.Controls.Add(Me.SaleOrderIDTxt)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.NewChannelStatus)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SaleOrderDetailChangeChannelStatus"
        Me.Text = "Cambiar Estatus Canal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents NewChannelStatus As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents SaleOrderIDTxt As Telerik.WinControls.UI.RadLabel
End Class
