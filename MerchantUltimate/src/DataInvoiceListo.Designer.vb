<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataInvoiceListo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataInvoiceListo))
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem22 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Me.GroupAlta2 = New System.Windows.Forms.GroupBox()
        Me.CmbFormaPago = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnCancelar = New Telerik.WinControls.UI.RadButton()
        Me.BtnAceptar = New Telerik.WinControls.UI.RadButton()
        Me.GroupAlta2.SuspendLayout()
        CType(Me.CmbFormaPago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnAceptar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupAlta2
        '
        Me.GroupAlta2.BackColor = System.Drawing.Color.White
        Me.GroupAlta2.Controls.Add(Me.CmbFormaPago)
        Me.GroupAlta2.Controls.Add(Me.RadLabel9)
        Me.GroupAlta2.Location = New System.Drawing.Point(13, 12)
        Me.GroupAlta2.Name = "GroupAlta2"
        Me.GroupAlta2.Size = New System.Drawing.Size(399, 90)
        Me.GroupAlta2.TabIndex = 35
        Me.GroupAlta2.TabStop = False
        Me.GroupAlta2.Text = " Selecciona la forma de Pago"
        '
        'CmbFormaPago
        '
        Me.CmbFormaPago.DropDownAnimationEnabled = True
        Me.CmbFormaPago.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "01-Efectivo"
        RadListDataItem2.Text = "02-Cheque nominativo"
        RadListDataItem3.Text = "03-Transferencia electronica de fondos"
        RadListDataItem4.Text = "04-Tarjeta de credito"
        RadListDataItem5.Text = "05-Monedero electronico"
        RadListDataItem6.Text = "06-Dinero electronico"
        RadListDataItem7.Text = "08-Vales de despensa"
        RadListDataItem8.Text = "12-Dacion en pago"
        RadListDataItem9.Text = "13-Pago por subrogacion"
        RadListDataItem10.Text = "14-Pago por consignacion"
        RadListDataItem11.Text = "15-Condonacion"
        RadListDataItem12.Text = "17-Compensacion"
        RadListDataItem13.Text = "23-Novacion"
        RadListDataItem14.Text = "24-Confusion"
        RadListDataItem15.Text = "25-Remision de deuda"
        RadListDataItem16.Text = "26-Prescripcion o caducidad"
        RadListDataItem17.Text = "27-A satisfaccion del acreedor"
        RadListDataItem18.Text = "28-Tarjeta de debito"
        RadListDataItem19.Text = "29-Tarjeta de servicios"
        RadListDataItem20.Text = "30-Aplicacion de anticipos"
        RadListDataItem21.Text = "31-Intermediario pagos"
        RadListDataItem22.Text = "99-Por definir"
        Me.CmbFormaPago.Items.Add(RadListDataItem1)
        Me.CmbFormaPago.Items.Add(RadListDataItem2)
        Me.CmbFormaPago.Items.Add(RadListDataItem3)
        Me.CmbFormaPago.Items.Add(RadListDataItem4)
        Me.CmbFormaPago.Items.Add(RadListDataItem5)
        Me.CmbFormaPago.Items.Add(RadListDataItem6)
        Me.CmbFormaPago.Items.Add(RadListDataItem7)
        Me.CmbFormaPago.Items.Add(RadListDataItem8)
        Me.CmbFormaPago.Items.Add(RadListDataItem9)
        Me.CmbFormaPago.Items.Add(RadListDataItem10)
        Me.CmbFormaPago.Items.Add(RadListDataItem11)
        Me.CmbFormaPago.Items.Add(RadListDataItem12)
        Me.CmbFormaPago.Items.Add(RadListDataItem13)
        Me.CmbFormaPago.Items.Add(RadListDataItem14)
        Me.CmbFormaPago.Items.Add(RadListDataItem15)
        Me.CmbFormaPago.Items.Add(RadListDataItem16)
        Me.CmbFormaPago.Items.Add(RadListDataItem17)
        Me.CmbFormaPago.Items.Add(RadListDataItem18)
        Me.CmbFormaPago.Items.Add(RadListDataItem19)
        Me.CmbFormaPago.Items.Add(RadListDataItem20)
        Me.CmbFormaPago.Items.Add(RadListDataItem21)
        Me.CmbFormaPago.Items.Add(RadListDataItem22)
        Me.CmbFormaPago.Location = New System.Drawing.Point(122, 37)
        Me.CmbFormaPago.Name = "CmbFormaPago"
        Me.CmbFormaPago.Size = New System.Drawing.Size(263, 20)
        Me.CmbFormaPago.TabIndex = 38
        '
        'RadLabel9
        '
        Me.RadLabel9.Location = New System.Drawing.Point(14, 34)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(87, 18)
        Me.RadLabel9.TabIndex = 39
        Me.RadLabel9.Text = "*Forma de Pago"
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Image = My.Resources.Resources.cancel_16px
        Me.BtnCancelar.Location = New System.Drawing.Point(333, 117)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(72, 23)
        Me.BtnCancelar.TabIndex = 37
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Image = My.Resources.Resources.ok_16px
        Me.BtnAceptar.Location = New System.Drawing.Point(20, 117)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(72, 23)
        Me.BtnAceptar.TabIndex = 36
        Me.BtnAceptar.Text = "Aceptar"
        Me.BtnAceptar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'DataInvoiceListo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(425, 150)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnAceptar)
        Me.Controls.Add(Me.GroupAlta2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataInvoiceListo"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Forma de pago"
        Me.GroupAlta2.ResumeLayout(False)
        Me.GroupAlta2.PerformLayout()
        CType(Me.CmbFormaPago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnAceptar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupAlta2 As GroupBox
    Friend WithEvents CmbFormaPago As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnCancelar As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnAceptar As Telerik.WinControls.UI.RadButton
End Class
