<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseProductChange
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseProductChange))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LocationNameCB = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.QuantityORGTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProductIDORGTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CommentsTxt = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CPP3NewTxt = New System.Windows.Forms.TextBox()
        Me.ProductIDNewTxt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CPP2NewTxt = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CPP1NewTxt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CurrentStockTxt = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CurrentStockTxt)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.LocationNameCB)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.QuantityORGTxt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ProductIDORGTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(403, 160)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sku Actual"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(294, 32)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Validar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LocationNameCB
        '
        Me.LocationNameCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocationNameCB.FormattingEnabled = True
        Me.LocationNameCB.Location = New System.Drawing.Point(89, 84)
        Me.LocationNameCB.Name = "LocationNameCB"
        Me.LocationNameCB.Size = New System.Drawing.Size(133, 21)
        Me.LocationNameCB.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Ubicacion:"
        '
        'QuantityORGTxt
        '
        Me.QuantityORGTxt.Location = New System.Drawing.Point(89, 58)
        Me.QuantityORGTxt.Name = "QuantityORGTxt"
        Me.QuantityORGTxt.Size = New System.Drawing.Size(100, 20)
        Me.QuantityORGTxt.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Cantidad:"
        '
        'ProductIDORGTxt
        '
        Me.ProductIDORGTxt.Location = New System.Drawing.Point(89, 32)
        Me.ProductIDORGTxt.Name = "ProductIDORGTxt"
        Me.ProductIDORGTxt.Size = New System.Drawing.Size(100, 20)
        Me.ProductIDORGTxt.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sku:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CommentsTxt)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.CPP3NewTxt)
        Me.GroupBox2.Controls.Add(Me.ProductIDNewTxt)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.CPP2NewTxt)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.CPP1NewTxt)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(403, 148)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sku Nuevo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Motivo:"
        '
        'CommentsTxt
        '
        Me.CommentsTxt.Location = New System.Drawing.Point(70, 60)
        Me.CommentsTxt.Multiline = True
        Me.CommentsTxt.Name = "CommentsTxt"
        Me.CommentsTxt.ReadOnly = True
        Me.CommentsTxt.Size = New System.Drawing.Size(100, 45)
        Me.CommentsTxt.TabIndex = 25
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(294, 111)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "Guardar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CPP3NewTxt
        '
        Me.CPP3NewTxt.Location = New System.Drawing.Point(269, 85)
        Me.CPP3NewTxt.Name = "CPP3NewTxt"
        Me.CPP3NewTxt.ReadOnly = True
        Me.CPP3NewTxt.Size = New System.Drawing.Size(100, 20)
        Me.CPP3NewTxt.TabIndex = 23
        '
        'ProductIDNewTxt
        '
        Me.ProductIDNewTxt.Location = New System.Drawing.Point(70, 30)
        Me.ProductIDNewTxt.Name = "ProductIDNewTxt"
        Me.ProductIDNewTxt.ReadOnly = True
        Me.ProductIDNewTxt.Size = New System.Drawing.Size(100, 20)
        Me.ProductIDNewTxt.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(240, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "C3:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(35, 33)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Sku:"
        '
        'CPP2NewTxt
        '
        Me.CPP2NewTxt.Location = New System.Drawing.Point(269, 56)
        Me.CPP2NewTxt.Name = "CPP2NewTxt"
        Me.CPP2NewTxt.ReadOnly = True
        Me.CPP2NewTxt.Size = New System.Drawing.Size(100, 20)
        Me.CPP2NewTxt.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(240, 60)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(23, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "C2:"
        '
        'CPP1NewTxt
        '
        Me.CPP1NewTxt.Location = New System.Drawing.Point(269, 30)
        Me.CPP1NewTxt.Name = "CPP1NewTxt"
        Me.CPP1NewTxt.ReadOnly = True
        Me.CPP1NewTxt.Size = New System.Drawing.Size(100, 20)
        Me.CPP1NewTxt.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(240, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(23, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "C1:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Stock Actual:"
        '
        'CurrentStockTxt
        '
        Me.CurrentStockTxt.Location = New System.Drawing.Point(89, 115)
        Me.CurrentStockTxt.Name = "CurrentStockTxt"
        Me.CurrentStockTxt.ReadOnly = True
        Me.CurrentStockTxt.Size = New System.Drawing.Size(100, 20)
        Me.CurrentStockTxt.TabIndex = 14
        '
        'WarehouseProductChange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 308)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseProductChange"
        Me.Text = "Cambio de Sku"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents QuantityORGTxt As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ProductIDORGTxt As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LocationNameCB As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents CPP3NewTxt As TextBox
    Friend WithEvents ProductIDNewTxt As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents CPP2NewTxt As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents CPP1NewTxt As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents CommentsTxt As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CurrentStockTxt As TextBox
    Friend WithEvents Label5 As Label
End Class
