<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WarehouseStockTakeNew
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseStockTakeNew))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StockTakeNameTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.WarehouseIdCB = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NoCountCB = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StockTakeCommentsTxt = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.StockTakeTypeCB = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ReliDCB = New System.Windows.Forms.ComboBox()
        Me.FlagLbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(172, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nombre:"
        '
        'StockTakeNameTxt
        '
        Me.StockTakeNameTxt.Location = New System.Drawing.Point(172, 25)
        Me.StockTakeNameTxt.Name = "StockTakeNameTxt"
        Me.StockTakeNameTxt.Size = New System.Drawing.Size(121, 20)
        Me.StockTakeNameTxt.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Almacen:"
        '
        'WarehouseIdCB
        '
        Me.WarehouseIdCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WarehouseIdCB.FormattingEnabled = True
        Me.WarehouseIdCB.Location = New System.Drawing.Point(12, 25)
        Me.WarehouseIdCB.Name = "WarehouseIdCB"
        Me.WarehouseIdCB.Size = New System.Drawing.Size(121, 21)
        Me.WarehouseIdCB.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "No.Conteo:"
        '
        'NoCountCB
        '
        Me.NoCountCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NoCountCB.FormattingEnabled = True
        Me.NoCountCB.Location = New System.Drawing.Point(12, 65)
        Me.NoCountCB.Name = "NoCountCB"
        Me.NoCountCB.Size = New System.Drawing.Size(121, 21)
        Me.NoCountCB.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(172, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Comentarios:"
        '
        'StockTakeCommentsTxt
        '
        Me.StockTakeCommentsTxt.Location = New System.Drawing.Point(172, 65)
        Me.StockTakeCommentsTxt.Multiline = True
        Me.StockTakeCommentsTxt.Name = "StockTakeCommentsTxt"
        Me.StockTakeCommentsTxt.Size = New System.Drawing.Size(159, 76)
        Me.StockTakeCommentsTxt.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(259, 173)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Guardar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'StockTakeTypeCB
        '
        Me.StockTakeTypeCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StockTakeTypeCB.FormattingEnabled = True
        Me.StockTakeTypeCB.Location = New System.Drawing.Point(12, 105)
        Me.StockTakeTypeCB.Name = "StockTakeTypeCB"
        Me.StockTakeTypeCB.Size = New System.Drawing.Size(121, 21)
        Me.StockTakeTypeCB.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Tipo:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Conteo Principal:"
        Me.Label6.Visible = False
        '
        'ReliDCB
        '
        Me.ReliDCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReliDCB.FormattingEnabled = True
        Me.ReliDCB.Location = New System.Drawing.Point(12, 145)
        Me.ReliDCB.Name = "ReliDCB"
        Me.ReliDCB.Size = New System.Drawing.Size(121, 21)
        Me.ReliDCB.TabIndex = 12
        Me.ReliDCB.Visible = False
        '
        'FlagLbl
        '
        Me.FlagLbl.AutoSize = True
        Me.FlagLbl.Location = New System.Drawing.Point(172, 145)
        Me.FlagLbl.Name = "FlagLbl"
        Me.FlagLbl.Size = New System.Drawing.Size(13, 13)
        Me.FlagLbl.TabIndex = 13
        Me.FlagLbl.Text = "0"
        Me.FlagLbl.Visible = False
        '
        'WarehouseStockTakeNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 208)
        Me.Controls.Add(Me.FlagLbl)
        Me.Controls.Add(Me.ReliDCB)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.StockTakeTypeCB)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.StockTakeCommentsTxt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NoCountCB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.WarehouseIdCB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.StockTakeNameTxt)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseStockTakeNew"
        Me.Text = "Nuevo Conteo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents StockTakeNameTxt As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents WarehouseIdCB As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents NoCountCB As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents StockTakeCommentsTxt As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents StockTakeTypeCB As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents ReliDCB As ComboBox
    Friend WithEvents FlagLbl As Label
End Class
