<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseStockTakeCountedLocationList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseStockTakeCountedLocationList))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.AvanceTxt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NoCountedTxt = New System.Windows.Forms.TextBox()
        Me.CountedTxt = New System.Windows.Forms.TextBox()
        Me.TotalLocationsTxt = New System.Windows.Forms.TextBox()
        Me.CheckBoxHasCount = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ActionCB = New System.Windows.Forms.ComboBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.FlagLbl = New System.Windows.Forms.Label()
        Me.StockTakeIDCB = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.WarehouseIDLbl = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.WarehouseIDLbl)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.AvanceTxt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.NoCountedTxt)
        Me.GroupBox1.Controls.Add(Me.CountedTxt)
        Me.GroupBox1.Controls.Add(Me.TotalLocationsTxt)
        Me.GroupBox1.Controls.Add(Me.CheckBoxHasCount)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.FlagLbl)
        Me.GroupBox1.Controls.Add(Me.StockTakeIDCB)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(862, 107)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(563, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = "Avance"
        '
        'AvanceTxt
        '
        Me.AvanceTxt.BackColor = System.Drawing.Color.Black
        Me.AvanceTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvanceTxt.ForeColor = System.Drawing.Color.White
        Me.AvanceTxt.Location = New System.Drawing.Point(554, 20)
        Me.AvanceTxt.Name = "AvanceTxt"
        Me.AvanceTxt.ReadOnly = True
        Me.AvanceTxt.Size = New System.Drawing.Size(69, 35)
        Me.AvanceTxt.TabIndex = 101
        Me.AvanceTxt.Text = "0"
        Me.AvanceTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(488, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 100
        Me.Label4.Text = "Faltantes"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(413, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 99
        Me.Label3.Text = "Contadas"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(348, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "Total"
        '
        'NoCountedTxt
        '
        Me.NoCountedTxt.BackColor = System.Drawing.Color.Black
        Me.NoCountedTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoCountedTxt.ForeColor = System.Drawing.Color.White
        Me.NoCountedTxt.Location = New System.Drawing.Point(479, 19)
        Me.NoCountedTxt.Name = "NoCountedTxt"
        Me.NoCountedTxt.ReadOnly = True
        Me.NoCountedTxt.Size = New System.Drawing.Size(69, 35)
        Me.NoCountedTxt.TabIndex = 97
        Me.NoCountedTxt.Text = "0"
        Me.NoCountedTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CountedTxt
        '
        Me.CountedTxt.BackColor = System.Drawing.Color.Black
        Me.CountedTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountedTxt.ForeColor = System.Drawing.Color.White
        Me.CountedTxt.Location = New System.Drawing.Point(404, 19)
        Me.CountedTxt.Name = "CountedTxt"
        Me.CountedTxt.ReadOnly = True
        Me.CountedTxt.Size = New System.Drawing.Size(69, 35)
        Me.CountedTxt.TabIndex = 96
        Me.CountedTxt.Text = "0"
        Me.CountedTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TotalLocationsTxt
        '
        Me.TotalLocationsTxt.BackColor = System.Drawing.Color.Black
        Me.TotalLocationsTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLocationsTxt.ForeColor = System.Drawing.Color.White
        Me.TotalLocationsTxt.Location = New System.Drawing.Point(329, 19)
        Me.TotalLocationsTxt.Name = "TotalLocationsTxt"
        Me.TotalLocationsTxt.ReadOnly = True
        Me.TotalLocationsTxt.Size = New System.Drawing.Size(69, 35)
        Me.TotalLocationsTxt.TabIndex = 95
        Me.TotalLocationsTxt.Text = "0"
        Me.TotalLocationsTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CheckBoxHasCount
        '
        Me.CheckBoxHasCount.AutoSize = True
        Me.CheckBoxHasCount.Location = New System.Drawing.Point(16, 48)
        Me.CheckBoxHasCount.Name = "CheckBoxHasCount"
        Me.CheckBoxHasCount.Size = New System.Drawing.Size(66, 17)
        Me.CheckBoxHasCount.TabIndex = 19
        Me.CheckBoxHasCount.Text = "Falantes"
        Me.CheckBoxHasCount.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(241, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Buscar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ActionCB)
        Me.GroupBox3.Controls.Add(Me.LinkLabel2)
        Me.GroupBox3.Controls.Add(Me.LinkLabel1)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Location = New System.Drawing.Point(654, 20)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(196, 75)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Acciones"
        '
        'ActionCB
        '
        Me.ActionCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActionCB.FormattingEnabled = True
        Me.ActionCB.Location = New System.Drawing.Point(10, 22)
        Me.ActionCB.Name = "ActionCB"
        Me.ActionCB.Size = New System.Drawing.Size(98, 21)
        Me.ActionCB.TabIndex = 4
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(61, 52)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(47, 13)
        Me.LinkLabel2.TabIndex = 3
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Ninguno"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(7, 52)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(37, 13)
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Todos"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(114, 22)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Aplicar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FlagLbl
        '
        Me.FlagLbl.AutoSize = True
        Me.FlagLbl.Location = New System.Drawing.Point(13, 88)
        Me.FlagLbl.Name = "FlagLbl"
        Me.FlagLbl.Size = New System.Drawing.Size(13, 13)
        Me.FlagLbl.TabIndex = 2
        Me.FlagLbl.Text = "0"
        Me.FlagLbl.Visible = False
        '
        'StockTakeIDCB
        '
        Me.StockTakeIDCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StockTakeIDCB.FormattingEnabled = True
        Me.StockTakeIDCB.Location = New System.Drawing.Point(63, 17)
        Me.StockTakeIDCB.Name = "StockTakeIDCB"
        Me.StockTakeIDCB.Size = New System.Drawing.Size(172, 21)
        Me.StockTakeIDCB.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Conteo:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 107)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(862, 343)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados: 0"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(856, 324)
        Me.DataGridView1.TabIndex = 0
        '
        'WarehouseIDLbl
        '
        Me.WarehouseIDLbl.AutoSize = True
        Me.WarehouseIDLbl.Location = New System.Drawing.Point(253, 72)
        Me.WarehouseIDLbl.Name = "WarehouseIDLbl"
        Me.WarehouseIDLbl.Size = New System.Drawing.Size(13, 13)
        Me.WarehouseIDLbl.TabIndex = 103
        Me.WarehouseIDLbl.Text = "0"
        '
        'WarehouseStockTakeCountedLocationList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(862, 450)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseStockTakeCountedLocationList"
        Me.Text = "Ubicaciones Contadas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents StockTakeIDCB As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents FlagLbl As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ActionCB As ComboBox
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents CheckBoxHasCount As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents NoCountedTxt As TextBox
    Friend WithEvents CountedTxt As TextBox
    Friend WithEvents TotalLocationsTxt As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents AvanceTxt As TextBox
    Friend WithEvents WarehouseIDLbl As Label
End Class
