<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaleOrderDetailChangeMediationCS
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
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusCSCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.RealReasonTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.AreaCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.SaleOrderIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderNumberLbl = New Telerik.WinControls.UI.RadLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Estatus:"
        '
        'StatusCSCB
        '
        Me.StatusCSCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.StatusCSCB.FormattingEnabled = True
        Me.StatusCSCB.Items.AddRange(New String() {"No afecta", "Pendiente", "Afecta", "Ya no afecta"})
        Me.StatusCSCB.Location = New System.Drawing.Point(13, 25)
        Me.StatusCSCB.Name = "StatusCSCB"
        Me.StatusCSCB.Size = New System.Drawing.Size(121, 21)
        Me.StatusCSCB.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(40, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Motivo Real:"
        '
        'RealReasonTxt
        '
        Me.RealReasonTxt.Location = New System.Drawing.Point(13, 74)
        Me.RealReasonTxt.Name = "RealReasonTxt"
        Me.RealReasonTxt.Size = New System.Drawing.Size(121, 20)
        Me.RealReasonTxt.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(57, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Area:"
        '
        'AreaCB
        '
        Me.AreaCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.AreaCB.FormattingEnabled = True
        Me.AreaCB.Items.AddRange(New String() {"Full", "Operaciones", "Defecto de fábrica", "Otro", "Paquetería", "Proveedores", "Catálogo", "Atención a clientes"})
        Me.AreaCB.Location = New System.Drawing.Point(13, 118)
        Me.AreaCB.Name = "AreaCB"
        Me.AreaCB.Size = New System.Drawing.Size(121, 21)
        Me.AreaCB.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(36, 156)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Guardar"
        '
        'SaleOrderIdLbl
        '
        Me.SaleOrderIdLbl.AutoSize = True
        Me.SaleOrderIdLbl.Location = New System.Drawing.Point(13, 146)
        Me.SaleOrderIdLbl.Name = "SaleOrderIdLbl"
        Me.SaleOrderIdLbl.Size = New System.Drawing.Size(13, 13)
        Me.SaleOrderIdLbl.TabIndex = 7
        Me.SaleOrderIdLbl.Text = "0"
        Me.SaleOrderIdLbl.Visible = False
        '
        'ReferenceOrderNumberLbl
        '
        Me.ReferenceOrderNumberLbl.AutoSize = True
        Me.ReferenceOrderNumberLbl.Location = New System.Drawing.Point(13, 161)
        Me.ReferenceOrderNumberLbl.Name = "ReferenceOrderNumberLbl"
        Me.ReferenceOrderNumberLbl.Size = New System.Drawing.Size(13, 13)
        Me.ReferenceOrderNumberLbl.TabIndex = 8
        Me.ReferenceOrderNumberLbl.Text = "0"
        Me.ReferenceOrderNumberLbl.Visible = False
        '
        'SaleOrderDetailChangeMediationCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(149, 191)
        Me.Controls.Add(Me.ReferenceOrderNumberLbl)
        Me.Controls.Add(Me.SaleOrderIdLbl)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.AreaCB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RealReasonTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.StatusCSCB)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "SaleOrderDetailChangeMediationCS"
        Me.Text = "Cambiar Informacion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusCSCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RealReasonTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AreaCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents SaleOrderIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderNumberLbl As Telerik.WinControls.UI.RadLabel
End Class
