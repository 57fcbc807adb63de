<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListoCantidadNC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListoCantidadNC))
        Me.BtnCancelar = New Telerik.WinControls.UI.RadButton()
        Me.BtnAceptar = New Telerik.WinControls.UI.RadButton()
        Me.GroupAlta2 = New System.Windows.Forms.GroupBox()
        Me.TexCantidadNC = New Telerik.WinControls.UI.RadMaskedEditBox()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnAceptar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAlta2.SuspendLayout()
        CType(Me.TexCantidadNC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Image = My.Resources.Resources.cancel_16px
        Me.BtnCancelar.Location = New System.Drawing.Point(333, 116)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(72, 23)
        Me.BtnCancelar.TabIndex = 40
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnAceptar
        '
        Me.BtnAceptar.Image = My.Resources.Resources.ok_16px
        Me.BtnAceptar.Location = New System.Drawing.Point(20, 116)
        Me.BtnAceptar.Name = "BtnAceptar"
        Me.BtnAceptar.Size = New System.Drawing.Size(72, 23)
        Me.BtnAceptar.TabIndex = 39
        Me.BtnAceptar.Text = "Aceptar"
        Me.BtnAceptar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupAlta2
        '
        Me.GroupAlta2.BackColor = System.Drawing.Color.White
        Me.GroupAlta2.Controls.Add(Me.TexCantidadNC)
        Me.GroupAlta2.Controls.Add(Me.RadLabel9)
        Me.GroupAlta2.Location = New System.Drawing.Point(13, 11)
        Me.GroupAlta2.Name = "GroupAlta2"
        Me.GroupAlta2.Size = New System.Drawing.Size(399, 90)
        Me.GroupAlta2.TabIndex = 38
        Me.GroupAlta2.TabStop = False
        Me.GroupAlta2.Text = "Introduce la Cantidad"
        '
        'TexCantidadNC
        '
        Me.TexCantidadNC.Location = New System.Drawing.Point(221, 34)
        Me.TexCantidadNC.Name = "TexCantidadNC"
        Me.TexCantidadNC.Size = New System.Drawing.Size(161, 20)
        Me.TexCantidadNC.TabIndex = 42
        Me.TexCantidadNC.TabStop = False
        Me.TexCantidadNC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel9
        '
        Me.RadLabel9.Location = New System.Drawing.Point(14, 34)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(201, 18)
        Me.RadLabel9.TabIndex = 39
        Me.RadLabel9.Text = "*Cantidad de la Nota de Credito         $"
        '
        'ListoCantidadNC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(425, 150)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnAceptar)
        Me.Controls.Add(Me.GroupAlta2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ListoCantidadNC"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "ListoCantidadNC"
        CType(Me.BtnCancelar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnAceptar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAlta2.ResumeLayout(False)
        Me.GroupAlta2.PerformLayout()
        CType(Me.TexCantidadNC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnCancelar As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnAceptar As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupAlta2 As Windows.Forms.GroupBox
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexCantidadNC As Telerik.WinControls.UI.RadMaskedEditBox
End Class
