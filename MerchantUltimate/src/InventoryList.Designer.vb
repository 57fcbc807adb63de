<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventoryList
    Inherits Telerik.WinControls.UI.RadForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InventoryList))
        Me.GroupFolio = New System.Windows.Forms.GroupBox()
        Me.RdbUbicacion = New System.Windows.Forms.RadioButton()
        Me.RdbFolio = New System.Windows.Forms.RadioButton()
        Me.BtnLimpiar = New Telerik.WinControls.UI.RadButton()
        Me.BtnBuscar = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.TexFolio = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupData = New System.Windows.Forms.GroupBox()
        Me.Lista = New System.Windows.Forms.ListView()
        Me.UBICACION = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SELLER_SKU = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.NAME_PRODUCTO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CANTIDAD = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TexTotal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TexSumLineas = New System.Windows.Forms.TextBox()
        Me.USUARIO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupFolio.SuspendLayout()
        CType(Me.BtnLimpiar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnBuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexFolio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupData.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupFolio
        '
        Me.GroupFolio.BackColor = System.Drawing.Color.White
        Me.GroupFolio.Controls.Add(Me.RdbUbicacion)
        Me.GroupFolio.Controls.Add(Me.RdbFolio)
        Me.GroupFolio.Controls.Add(Me.BtnLimpiar)
        Me.GroupFolio.Controls.Add(Me.BtnBuscar)
        Me.GroupFolio.Controls.Add(Me.RadLabel1)
        Me.GroupFolio.Controls.Add(Me.TexFolio)
        Me.GroupFolio.Location = New System.Drawing.Point(12, 5)
        Me.GroupFolio.Name = "GroupFolio"
        Me.GroupFolio.Size = New System.Drawing.Size(928, 84)
        Me.GroupFolio.TabIndex = 36
        Me.GroupFolio.TabStop = False
        Me.GroupFolio.Text = "Busqueda Folio/Ubicación"
        '
        'RdbUbicacion
        '
        Me.RdbUbicacion.AutoSize = True
        Me.RdbUbicacion.Location = New System.Drawing.Point(539, 21)
        Me.RdbUbicacion.Name = "RdbUbicacion"
        Me.RdbUbicacion.Size = New System.Drawing.Size(76, 17)
        Me.RdbUbicacion.TabIndex = 62
        Me.RdbUbicacion.Text = "Ubicación"
        Me.RdbUbicacion.UseVisualStyleBackColor = True
        '
        'RdbFolio
        '
        Me.RdbFolio.AutoSize = True
        Me.RdbFolio.Checked = True
        Me.RdbFolio.Location = New System.Drawing.Point(352, 21)
        Me.RdbFolio.Name = "RdbFolio"
        Me.RdbFolio.Size = New System.Drawing.Size(51, 17)
        Me.RdbFolio.TabIndex = 61
        Me.RdbFolio.TabStop = True
        Me.RdbFolio.Text = "Folio"
        Me.RdbFolio.UseVisualStyleBackColor = True
        '
        'BtnLimpiar
        '
        Me.BtnLimpiar.Image = My.Resources.Resources.arrow_undo
        Me.BtnLimpiar.Location = New System.Drawing.Point(644, 53)
        Me.BtnLimpiar.Name = "BtnLimpiar"
        Me.BtnLimpiar.Size = New System.Drawing.Size(23, 23)
        Me.BtnLimpiar.TabIndex = 41
        Me.BtnLimpiar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnBuscar
        '
        Me.BtnBuscar.Image = My.Resources.Resources.if_Find_132785
        Me.BtnBuscar.Location = New System.Drawing.Point(592, 52)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(23, 23)
        Me.BtnBuscar.TabIndex = 40
        Me.BtnBuscar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(214, 53)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(135, 18)
        Me.RadLabel1.TabIndex = 39
        Me.RadLabel1.Text = "* Num de Folio/Ubicación"
        '
        'TexFolio
        '
        Me.TexFolio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TexFolio.Location = New System.Drawing.Point(352, 53)
        Me.TexFolio.MaxLength = 15
        Me.TexFolio.Name = "TexFolio"
        Me.TexFolio.Size = New System.Drawing.Size(234, 20)
        Me.TexFolio.TabIndex = 38
        '
        'GroupData
        '
        Me.GroupData.BackColor = System.Drawing.Color.White
        Me.GroupData.Controls.Add(Me.Lista)
        Me.GroupData.Location = New System.Drawing.Point(12, 95)
        Me.GroupData.Name = "GroupData"
        Me.GroupData.Size = New System.Drawing.Size(928, 347)
        Me.GroupData.TabIndex = 37
        Me.GroupData.TabStop = False
        Me.GroupData.Text = "Datos del Folio"
        '
        'Lista
        '
        Me.Lista.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.UBICACION, Me.SELLER_SKU, Me.NAME_PRODUCTO, Me.CANTIDAD, Me.USUARIO})
        Me.Lista.FullRowSelect = True
        Me.Lista.GridLines = True
        Me.Lista.HideSelection = False
        Me.Lista.Location = New System.Drawing.Point(6, 21)
        Me.Lista.Name = "Lista"
        Me.Lista.Size = New System.Drawing.Size(917, 320)
        Me.Lista.TabIndex = 192
        Me.Lista.UseCompatibleStateImageBehavior = False
        Me.Lista.View = System.Windows.Forms.View.Details
        '
        'UBICACION
        '
        Me.UBICACION.Text = "UBICACION"
        Me.UBICACION.Width = 75
        '
        'SELLER_SKU
        '
        Me.SELLER_SKU.Text = "   SELLER/SKU"
        Me.SELLER_SKU.Width = 107
        '
        'NAME_PRODUCTO
        '
        Me.NAME_PRODUCTO.Text = "                                          NOMBRE DE PRODUCTO"
        Me.NAME_PRODUCTO.Width = 403
        '
        'CANTIDAD
        '
        Me.CANTIDAD.Text = "CANTIDAD"
        Me.CANTIDAD.Width = 68
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(467, 452)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 16)
        Me.Label3.TabIndex = 199
        Me.Label3.Text = "TOTAL DE PIEZAS"
        '
        'TexTotal
        '
        Me.TexTotal.Location = New System.Drawing.Point(631, 448)
        Me.TexTotal.Name = "TexTotal"
        Me.TexTotal.ReadOnly = True
        Me.TexTotal.Size = New System.Drawing.Size(76, 20)
        Me.TexTotal.TabIndex = 198
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 452)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 16)
        Me.Label1.TabIndex = 201
        Me.Label1.Text = "TOTAL DE LINEAS"
        '
        'TexSumLineas
        '
        Me.TexSumLineas.Location = New System.Drawing.Point(173, 448)
        Me.TexSumLineas.Name = "TexSumLineas"
        Me.TexSumLineas.ReadOnly = True
        Me.TexSumLineas.Size = New System.Drawing.Size(76, 20)
        Me.TexSumLineas.TabIndex = 200
        '
        'USUARIO
        '
        Me.USUARIO.Text = "USUARIO"
        Me.USUARIO.Width = 240
        '
        'InventoryList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(947, 473)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TexSumLineas)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TexTotal)
        Me.Controls.Add(Me.GroupData)
        Me.Controls.Add(Me.GroupFolio)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InventoryList"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "InventoryList"
        Me.GroupFolio.ResumeLayout(False)
        Me.GroupFolio.PerformLayout()
        CType(Me.BtnLimpiar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnBuscar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexFolio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupData.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupFolio As System.Windows.Forms.GroupBox
    Friend WithEvents BtnBuscar As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TexFolio As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents GroupData As System.Windows.Forms.GroupBox
    Friend WithEvents Lista As System.Windows.Forms.ListView
    Friend WithEvents UBICACION As System.Windows.Forms.ColumnHeader
    Friend WithEvents SELLER_SKU As System.Windows.Forms.ColumnHeader
    Friend WithEvents CANTIDAD As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TexTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TexSumLineas As System.Windows.Forms.TextBox
    Friend WithEvents BtnLimpiar As Telerik.WinControls.UI.RadButton
    Friend WithEvents NAME_PRODUCTO As System.Windows.Forms.ColumnHeader
    Friend WithEvents RdbUbicacion As System.Windows.Forms.RadioButton
    Friend WithEvents RdbFolio As System.Windows.Forms.RadioButton
    Friend WithEvents USUARIO As System.Windows.Forms.ColumnHeader
End Class
