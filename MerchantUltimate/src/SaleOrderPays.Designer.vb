<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SaleOrderPays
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
        Me.SaleOrderIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.PaymentIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.MountTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnAgregar = New Telerik.WinControls.UI.RadButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TotalLbl = New Telerik.WinControls.UI.RadLabel()
        Me.BtnAceptar = New Telerik.WinControls.UI.RadButton()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaleOrderIdLbl
        '
        Me.SaleOrderIdLbl.Location = New System.Drawing.Point(12, 12)
        Me.SaleOrderIdLbl.Name = "SaleOrderIdLbl"
        Me.SaleOrderIdLbl.Size = New System.Drawing.Size(120, 18)
        Me.SaleOrderIdLbl.TabIndex = 0
        Me.SaleOrderIdLbl.Text = "#SO:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Forma de pago:"
        '
        'PaymentIdCB
        '
        Me.PaymentIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.PaymentIdCB.Location = New System.Drawing.Point(107, 38)
        Me.PaymentIdCB.Name = "PaymentIdCB"
        Me.PaymentIdCB.Size = New System.Drawing.Size(200, 20)
        Me.PaymentIdCB.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Monto:"
        '
        'MountTxt
        '
        Me.MountTxt.Location = New System.Drawing.Point(107, 64)
        Me.MountTxt.Name = "MountTxt"
        Me.MountTxt.Size = New System.Drawing.Size(200, 20)
        Me.MountTxt.TabIndex = 4
        '
        'BtnAgregar
        '
        Me.BtnAgregar.Location = New System.Drawing.Point(315, 62)
        Me.BtnAgregar.Name = "BtnAgregar"
        Me.BtnAgregar.Size = New System.Drawing.Size(75, 23)
        Me.BtnAgregar.TabIndex = 5
        Me.BtnAgregar.Text = "Agregar"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 95)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.AllowUserToDeleteRows = True
        Me.DataGridView1.Size = New System.Drawing.Size(380, 160)
        Me.DataGridView1.TabIndex = 6
        '
        'TotalLbl
        '
        Me.TotalLbl.Location = New System.Drawing.Point(12, 265)
        Me.TotalLbl.Name = "TotalLbl"
        Me.TotalLbl.Size = New System.Drawing.Size(120, 18)
        Me.TotalLbl.TabIndex = 7
        Me.TotalLbl.Text = "Total: 0.00"
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Location = New System.Drawing.Point(315, 262)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.BtnAceptar.TabIndex = 8
        Me.BtnAceptar.Text = "Aceptar"
        '
        'SaleOrderPays
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(405, 295)
        Me.Controls.Add(Me.BtnAceptar)
        Me.Controls.Add(Me.TotalLbl)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.BtnAgregar)
        Me.Controls.Add(Me.MountTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PaymentIdCB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SaleOrderIdLbl)
        Me.Name = "SaleOrderPays"
        Me.Text = "Formas de Pago"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SaleOrderIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PaymentIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents MountTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnAgregar As Telerik.WinControls.UI.RadButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TotalLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnAceptar As Telerik.WinControls.UI.RadButton
End Class
