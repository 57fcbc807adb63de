<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaleOrderDetailChangeShipmentProvider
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
        Me.SaleOrderIDTxt = New Telerik.WinControls.UI.RadLabel()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.NewShipmentProvider = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SuspendLayout()
        '
        'SaleOrderIDTxt
        '
        Me.SaleOrderIDTxt.AutoSize = True
        Me.SaleOrderIDTxt.Location = New System.Drawing.Point(136, 63)
        Me.SaleOrderIDTxt.Name = "SaleOrderIDTxt"
        Me.SaleOrderIDTxt.Size = New System.Drawing.Size(13, 13)
        Me.SaleOrderIDTxt.TabIndex = 7
        Me.SaleOrderIDTxt.Text = "0"
        Me.SaleOrderIDTxt.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(48, 53)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Aceptar"
        '
        'NewShipmentProvider
        '
        Me.NewShipmentProvider.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.NewShipmentProvider.FormattingEnabled = True
        Me.NewShipmentProvider.Location = New System.Drawing.Point(19, 26)
        Me.NewShipmentProvider.Name = "NewShipmentProvider"
        Me.NewShipmentProvider.Size = New System.Drawing.Size(130, 21)
        Me.NewShipmentProvider.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Paqueteria:"
        '
        'SaleOrderDetailChangeShipmentProvider
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(168, 86)
        Me.Controls.Add(Me.SaleOrderIDTxt)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.NewShipmentProvider)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "SaleOrderDetailChangeShipmentProvider"
        Me.Text = "Cambio Paqueteria"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SaleOrderIDTxt As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents NewShipmentProvider As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
End Class
