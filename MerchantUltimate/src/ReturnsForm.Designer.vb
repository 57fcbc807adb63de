<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ReturnsForm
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
        Me.ReturnIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.SellerSkuTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.QuantityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.ChannelCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.TrackingNumberTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.CarrierCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.ReasonCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.MerchandiseStateCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.LocationTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.LocationBtn = New Telerik.WinControls.UI.RadButton()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnGuardar = New Telerik.WinControls.UI.RadButton()
        Me.BtnCerrar = New Telerik.WinControls.UI.RadButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Devolucion:"
        '
        'ReturnIdTXT
        '
        Me.ReturnIdTXT.Location = New System.Drawing.Point(140, 20)
        Me.ReturnIdTXT.Name = "ReturnIdTXT"
        Me.ReturnIdTXT.Size = New System.Drawing.Size(100, 20)
        Me.ReturnIdTXT.TabIndex = 1
        Me.ReturnIdTXT.ReadOnly = True
        '
        'SourceLBL
        '
        Me.SourceLBL.Location = New System.Drawing.Point(260, 23)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Size = New System.Drawing.Size(20, 18)
        Me.SourceLBL.TabIndex = 2
        Me.SourceLBL.Text = "1"
        Me.SourceLBL.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Pedido (referencia):"
        '
        'ReferenceOrderTxt
        '
        Me.ReferenceOrderTxt.Location = New System.Drawing.Point(140, 50)
        Me.ReferenceOrderTxt.Name = "ReferenceOrderTxt"
        Me.ReferenceOrderTxt.Size = New System.Drawing.Size(250, 20)
        Me.ReferenceOrderTxt.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "SKU:"
        '
        'SellerSkuTxt
        '
        Me.SellerSkuTxt.Location = New System.Drawing.Point(140, 80)
        Me.SellerSkuTxt.Name = "SellerSkuTxt"
        Me.SellerSkuTxt.Size = New System.Drawing.Size(250, 20)
        Me.SellerSkuTxt.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(20, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Cantidad:"
        '
        'QuantityTxt
        '
        Me.QuantityTxt.Location = New System.Drawing.Point(140, 110)
        Me.QuantityTxt.Name = "QuantityTxt"
        Me.QuantityTxt.Size = New System.Drawing.Size(80, 20)
        Me.QuantityTxt.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(20, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Canal:"
        '
        'ChannelCB
        '
        Me.ChannelCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ChannelCB.Location = New System.Drawing.Point(140, 140)
        Me.ChannelCB.Name = "ChannelCB"
        Me.ChannelCB.Size = New System.Drawing.Size(250, 20)
        Me.ChannelCB.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(20, 173)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 18)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Guia de retorno:"
        '
        'TrackingNumberTxt
        '
        Me.TrackingNumberTxt.Location = New System.Drawing.Point(140, 170)
        Me.TrackingNumberTxt.Name = "TrackingNumberTxt"
        Me.TrackingNumberTxt.Size = New System.Drawing.Size(250, 20)
        Me.TrackingNumberTxt.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(20, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 18)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Paqueteria:"
        '
        'CarrierCB
        '
        Me.CarrierCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CarrierCB.Location = New System.Drawing.Point(140, 200)
        Me.CarrierCB.Name = "CarrierCB"
        Me.CarrierCB.Size = New System.Drawing.Size(250, 20)
        Me.CarrierCB.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(20, 233)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 18)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Estatus:"
        '
        'StatusCB
        '
        Me.StatusCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.StatusCB.Location = New System.Drawing.Point(140, 230)
        Me.StatusCB.Name = "StatusCB"
        Me.StatusCB.Size = New System.Drawing.Size(250, 20)
        Me.StatusCB.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(20, 263)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 18)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Motivo:"
        '
        'ReasonCB
        '
        Me.ReasonCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ReasonCB.Location = New System.Drawing.Point(140, 260)
        Me.ReasonCB.Name = "ReasonCB"
        Me.ReasonCB.Size = New System.Drawing.Size(250, 20)
        Me.ReasonCB.TabIndex = 18
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(20, 293)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 18)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Estado mercancia:"
        '
        'MerchandiseStateCB
        '
        Me.MerchandiseStateCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.MerchandiseStateCB.Location = New System.Drawing.Point(140, 290)
        Me.MerchandiseStateCB.Name = "MerchandiseStateCB"
        Me.MerchandiseStateCB.Size = New System.Drawing.Size(250, 20)
        Me.MerchandiseStateCB.TabIndex = 20
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(20, 323)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 18)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Ubicacion:"
        '
        'LocationTxt
        '
        Me.LocationTxt.Location = New System.Drawing.Point(140, 320)
        Me.LocationTxt.Name = "LocationTxt"
        Me.LocationTxt.Size = New System.Drawing.Size(170, 20)
        Me.LocationTxt.TabIndex = 22
        Me.LocationTxt.ReadOnly = True
        '
        'LocationBtn
        '
        Me.LocationBtn.Location = New System.Drawing.Point(315, 320)
        Me.LocationBtn.Name = "LocationBtn"
        Me.LocationBtn.Size = New System.Drawing.Size(75, 22)
        Me.LocationBtn.TabIndex = 23
        Me.LocationBtn.Text = "Elegir"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(20, 353)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 18)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Comentarios:"
        '
        'CommentsTxt
        '
        Me.CommentsTxt.Location = New System.Drawing.Point(140, 350)
        Me.CommentsTxt.Name = "CommentsTxt"
        Me.CommentsTxt.Size = New System.Drawing.Size(250, 50)
        Me.CommentsTxt.TabIndex = 25
        Me.CommentsTxt.Multiline = True
        '
        'BtnGuardar
        '
        Me.BtnGuardar.Location = New System.Drawing.Point(230, 420)
        Me.BtnGuardar.Name = "BtnGuardar"
        Me.BtnGuardar.Size = New System.Drawing.Size(80, 28)
        Me.BtnGuardar.TabIndex = 26
        Me.BtnGuardar.Text = "Guardar"
        '
        'BtnCerrar
        '
        Me.BtnCerrar.Location = New System.Drawing.Point(320, 420)
        Me.BtnCerrar.Name = "BtnCerrar"
        Me.BtnCerrar.Size = New System.Drawing.Size(80, 28)
        Me.BtnCerrar.TabIndex = 27
        Me.BtnCerrar.Text = "Cerrar"
        '
        'ReturnsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 470)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ReturnIdTXT)
        Me.Controls.Add(Me.SourceLBL)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ReferenceOrderTxt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SellerSkuTxt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.QuantityTxt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ChannelCB)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TrackingNumberTxt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CarrierCB)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.StatusCB)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ReasonCB)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.MerchandiseStateCB)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.LocationTxt)
        Me.Controls.Add(Me.LocationBtn)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CommentsTxt)
        Me.Controls.Add(Me.BtnGuardar)
        Me.Controls.Add(Me.BtnCerrar)
        Me.Name = "ReturnsForm"
        Me.Text = "Devolucion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReturnIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SellerSkuTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents QuantityTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ChannelCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TrackingNumberTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CarrierCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReasonCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents MerchandiseStateCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LocationTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LocationBtn As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnGuardar As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnCerrar As Telerik.WinControls.UI.RadButton
End Class
