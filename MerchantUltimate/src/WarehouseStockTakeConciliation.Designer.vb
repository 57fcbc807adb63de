<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseStockTakeConciliation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseStockTakeConciliation))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LocationListCB = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DiferenceTxt = New System.Windows.Forms.TextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.StockTakeStatusIDLbl = New System.Windows.Forms.Label()
        Me.LocationIdTxt = New System.Windows.Forms.Label()
        Me.StockTakeNameTxt = New System.Windows.Forms.Label()
        Me.WarehouseIdLbl = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SearchTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBoxByLocation = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ReliDLb = New System.Windows.Forms.ListBox()
        Me.FlagLbl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StockTakeIDCB = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LevelCB = New System.Windows.Forms.ComboBox()
        Me.AisleCB = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.LevelCB)
        Me.GroupBox1.Controls.Add(Me.AisleCB)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.LocationListCB)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.DiferenceTxt)
        Me.GroupBox1.Controls.Add(Me.LinkLabel2)
        Me.GroupBox1.Controls.Add(Me.LinkLabel1)
        Me.GroupBox1.Controls.Add(Me.StockTakeStatusIDLbl)
        Me.GroupBox1.Controls.Add(Me.LocationIdTxt)
        Me.GroupBox1.Controls.Add(Me.StockTakeNameTxt)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdLbl)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.SearchTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CheckBoxByLocation)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.ReliDLb)
        Me.GroupBox1.Controls.Add(Me.FlagLbl)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.StockTakeIDCB)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1196, 158)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "Ubicaciones:"
        Me.Label4.Visible = False
        '
        'LocationListCB
        '
        Me.LocationListCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocationListCB.FormattingEnabled = True
        Me.LocationListCB.Location = New System.Drawing.Point(18, 123)
        Me.LocationListCB.Name = "LocationListCB"
        Me.LocationListCB.Size = New System.Drawing.Size(121, 21)
        Me.LocationListCB.TabIndex = 101
        Me.LocationListCB.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(625, 55)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 100
        Me.Button3.Text = "Panic!"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(753, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 99
        Me.Label7.Text = "Diferencia"
        '
        'DiferenceTxt
        '
        Me.DiferenceTxt.BackColor = System.Drawing.Color.Black
        Me.DiferenceTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiferenceTxt.ForeColor = System.Drawing.Color.White
        Me.DiferenceTxt.Location = New System.Drawing.Point(722, 19)
        Me.DiferenceTxt.Name = "DiferenceTxt"
        Me.DiferenceTxt.ReadOnly = True
        Me.DiferenceTxt.Size = New System.Drawing.Size(117, 38)
        Me.DiferenceTxt.TabIndex = 98
        Me.DiferenceTxt.Text = "0"
        Me.DiferenceTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(584, 81)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(47, 13)
        Me.LinkLabel2.TabIndex = 16
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Ninguno"
        Me.LinkLabel2.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(541, 81)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(37, 13)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Todos"
        Me.LinkLabel1.Visible = False
        '
        'StockTakeStatusIDLbl
        '
        Me.StockTakeStatusIDLbl.AutoSize = True
        Me.StockTakeStatusIDLbl.Location = New System.Drawing.Point(470, 60)
        Me.StockTakeStatusIDLbl.Name = "StockTakeStatusIDLbl"
        Me.StockTakeStatusIDLbl.Size = New System.Drawing.Size(13, 13)
        Me.StockTakeStatusIDLbl.TabIndex = 14
        Me.StockTakeStatusIDLbl.Text = "0"
        '
        'LocationIdTxt
        '
        Me.LocationIdTxt.AutoSize = True
        Me.LocationIdTxt.Location = New System.Drawing.Point(450, 60)
        Me.LocationIdTxt.Name = "LocationIdTxt"
        Me.LocationIdTxt.Size = New System.Drawing.Size(13, 13)
        Me.LocationIdTxt.TabIndex = 13
        Me.LocationIdTxt.Text = "0"
        '
        'StockTakeNameTxt
        '
        Me.StockTakeNameTxt.AutoSize = True
        Me.StockTakeNameTxt.Location = New System.Drawing.Point(430, 77)
        Me.StockTakeNameTxt.Name = "StockTakeNameTxt"
        Me.StockTakeNameTxt.Size = New System.Drawing.Size(16, 13)
        Me.StockTakeNameTxt.TabIndex = 12
        Me.StockTakeNameTxt.Text = "---"
        '
        'WarehouseIdLbl
        '
        Me.WarehouseIdLbl.AutoSize = True
        Me.WarehouseIdLbl.Location = New System.Drawing.Point(430, 60)
        Me.WarehouseIdLbl.Name = "WarehouseIdLbl"
        Me.WarehouseIdLbl.Size = New System.Drawing.Size(13, 13)
        Me.WarehouseIdLbl.TabIndex = 11
        Me.WarehouseIdLbl.Text = "0"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(544, 55)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Aplicar"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(18, 74)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(179, 20)
        Me.SearchTxt.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Buscar:"
        '
        'CheckBoxByLocation
        '
        Me.CheckBoxByLocation.AutoSize = True
        Me.CheckBoxByLocation.Location = New System.Drawing.Point(430, 24)
        Me.CheckBoxByLocation.Name = "CheckBoxByLocation"
        Me.CheckBoxByLocation.Size = New System.Drawing.Size(79, 17)
        Me.CheckBoxByLocation.TabIndex = 7
        Me.CheckBoxByLocation.Text = "xUbicacion"
        Me.CheckBoxByLocation.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(544, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Buscar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ReliDLb
        '
        Me.ReliDLb.Enabled = False
        Me.ReliDLb.FormattingEnabled = True
        Me.ReliDLb.Location = New System.Drawing.Point(218, 32)
        Me.ReliDLb.Name = "ReliDLb"
        Me.ReliDLb.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ReliDLb.Size = New System.Drawing.Size(191, 69)
        Me.ReliDLb.TabIndex = 5
        '
        'FlagLbl
        '
        Me.FlagLbl.AutoSize = True
        Me.FlagLbl.Location = New System.Drawing.Point(62, 16)
        Me.FlagLbl.Name = "FlagLbl"
        Me.FlagLbl.Size = New System.Drawing.Size(13, 13)
        Me.FlagLbl.TabIndex = 4
        Me.FlagLbl.Text = "0"
        Me.FlagLbl.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(215, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Conteos Relacionados:"
        '
        'StockTakeIDCB
        '
        Me.StockTakeIDCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StockTakeIDCB.FormattingEnabled = True
        Me.StockTakeIDCB.Location = New System.Drawing.Point(15, 32)
        Me.StockTakeIDCB.Name = "StockTakeIDCB"
        Me.StockTakeIDCB.Size = New System.Drawing.Size(182, 21)
        Me.StockTakeIDCB.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Conteo:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 158)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1196, 292)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1190, 273)
        Me.DataGridView1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(292, 107)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Nivel:"
        Me.Label11.Visible = False
        '
        'LevelCB
        '
        Me.LevelCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LevelCB.FormattingEnabled = True
        Me.LevelCB.Location = New System.Drawing.Point(295, 123)
        Me.LevelCB.Name = "LevelCB"
        Me.LevelCB.Size = New System.Drawing.Size(43, 21)
        Me.LevelCB.TabIndex = 105
        Me.LevelCB.Visible = False
        '
        'AisleCB
        '
        Me.AisleCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AisleCB.FormattingEnabled = True
        Me.AisleCB.Location = New System.Drawing.Point(218, 123)
        Me.AisleCB.Name = "AisleCB"
        Me.AisleCB.Size = New System.Drawing.Size(71, 21)
        Me.AisleCB.TabIndex = 104
        Me.AisleCB.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(215, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 103
        Me.Label10.Text = "Pasillo:"
        Me.Label10.Visible = False
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.arrow_left
        Me.Button4.Location = New System.Drawing.Point(145, 119)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 25)
        Me.Button4.TabIndex = 108
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.arrow_right
        Me.Button5.Location = New System.Drawing.Point(176, 119)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(25, 25)
        Me.Button5.TabIndex = 107
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'WarehouseStockTakeConciliation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1196, 450)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseStockTakeConciliation"
        Me.Text = "Conciliacion de Conteos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents StockTakeIDCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FlagLbl As System.Windows.Forms.Label
    Friend WithEvents ReliDLb As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBoxByLocation As System.Windows.Forms.CheckBox
    Friend WithEvents SearchTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents WarehouseIdLbl As System.Windows.Forms.Label
    Friend WithEvents StockTakeNameTxt As System.Windows.Forms.Label
    Friend WithEvents LocationIdTxt As System.Windows.Forms.Label
    Friend WithEvents StockTakeStatusIDLbl As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DiferenceTxt As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LocationListCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LevelCB As System.Windows.Forms.ComboBox
    Friend WithEvents AisleCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
