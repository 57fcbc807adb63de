<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WarehouseBinTransfer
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
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SourceLocationCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.DestinationLocationCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.ProductIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ProductNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.QuantityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Origen:"
        '
        'SourceLocationCB
        '
        Me.SourceLocationCB.Location = New System.Drawing.Point(100, 15)
        Me.SourceLocationCB.Name = "SourceLocationCB"
        Me.SourceLocationCB.Size = New System.Drawing.Size(300, 21)
        Me.SourceLocationCB.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Destino:"
        '
        'DestinationLocationCB
        '
        Me.DestinationLocationCB.Location = New System.Drawing.Point(100, 45)
        Me.DestinationLocationCB.Name = "DestinationLocationCB"
        Me.DestinationLocationCB.Size = New System.Drawing.Size(300, 21)
        Me.DestinationLocationCB.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Producto:"
        '
        'ProductIdLbl
        '
        Me.ProductIdLbl.AutoSize = True
        Me.ProductIdLbl.Location = New System.Drawing.Point(70, 78)
        Me.ProductIdLbl.Name = "ProductIdLbl"
        Me.ProductIdLbl.Size = New System.Drawing.Size(13, 13)
        Me.ProductIdLbl.TabIndex = 5
        Me.ProductIdLbl.Text = "0"
        '
        'ProductNameTxt
        '
        Me.ProductNameTxt.Location = New System.Drawing.Point(100, 75)
        Me.ProductNameTxt.Name = "ProductNameTxt"
        Me.ProductNameTxt.Size = New System.Drawing.Size(219, 20)
        Me.ProductNameTxt.TabIndex = 6
        Me.ProductNameTxt.ReadOnly = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(325, 73)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Producto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Cantidad:"
        '
        'QuantityTxt
        '
        Me.QuantityTxt.Location = New System.Drawing.Point(100, 105)
        Me.QuantityTxt.Name = "QuantityTxt"
        Me.QuantityTxt.Size = New System.Drawing.Size(80, 20)
        Me.QuantityTxt.TabIndex = 9
        Me.QuantityTxt.ReadOnly = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Comentarios:"
        '
        'CommentsTXT
        '
        Me.CommentsTXT.Location = New System.Drawing.Point(100, 135)
        Me.CommentsTXT.Name = "CommentsTXT"
        Me.CommentsTXT.Size = New System.Drawing.Size(300, 20)
        Me.CommentsTXT.TabIndex = 11
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(325, 175)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Transferir"
        '
        'WarehouseBinTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 250)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SourceLocationCB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DestinationLocationCB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ProductIdLbl)
        Me.Controls.Add(Me.ProductNameTxt)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.QuantityTxt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CommentsTXT)
        Me.Controls.Add(Me.Button1)
        Me.Name = "WarehouseBinTransfer"
        Me.Text = "Bin Transfer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SourceLocationCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DestinationLocationCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents QuantityTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
End Class
