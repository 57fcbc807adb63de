<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WarehousePalletCancelledDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehousePalletCancelledDetail))
        Me.btnExportcsv = New Telerik.WinControls.UI.RadButton()
        Me.BtnImprimir = New Telerik.WinControls.UI.RadButton()
        Me.lblDesc = New Telerik.WinControls.UI.RadLabel()
        Me.BtnExportar = New Telerik.WinControls.UI.RadButton()
        Me.lblDescripcion = New Telerik.WinControls.UI.RadLabel()
        Me.dgvPalletDetail = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        CType(Me.btnExportcsv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnImprimir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnExportar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDescripcion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPalletDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExportcsv
        '
        Me.btnExportcsv.Image = CType(resources.GetObject("btnExportcsv.Image"), System.Drawing.Image)
        Me.btnExportcsv.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExportcsv.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnExportcsv.Location = New System.Drawing.Point(956, 21)
        Me.btnExportcsv.Name = "btnExportcsv"
        Me.btnExportcsv.Size = New System.Drawing.Size(135, 54)
        Me.btnExportcsv.TabIndex = 7
        Me.btnExportcsv.Text = "Exportar a EXCEL"
        Me.btnExportcsv.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportcsv.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Image = CType(resources.GetObject("BtnImprimir.Image"), System.Drawing.Image)
        Me.BtnImprimir.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnImprimir.Location = New System.Drawing.Point(1238, 21)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(135, 54)
        Me.BtnImprimir.TabIndex = 7
        Me.BtnImprimir.Text = "Imprimir PDF"
        Me.BtnImprimir.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'lblDesc
        '
        Me.lblDesc.Font = New System.Drawing.Font("Segoe UI", 12.25!, System.Drawing.FontStyle.Bold)
        Me.lblDesc.Location = New System.Drawing.Point(12, 49)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(13, 26)
        Me.lblDesc.TabIndex = 4
        Me.lblDesc.Text = "."
        '
        'BtnExportar
        '
        Me.BtnExportar.Image = CType(resources.GetObject("BtnExportar.Image"), System.Drawing.Image)
        Me.BtnExportar.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnExportar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BtnExportar.Location = New System.Drawing.Point(1097, 21)
        Me.BtnExportar.Name = "BtnExportar"
        Me.BtnExportar.Size = New System.Drawing.Size(135, 54)
        Me.BtnExportar.TabIndex = 6
        Me.BtnExportar.Text = "Exportar a PDF"
        Me.BtnExportar.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExportar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'lblDescripcion
        '
        Me.lblDescripcion.Font = New System.Drawing.Font("Segoe UI", 12.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescripcion.Location = New System.Drawing.Point(12, 17)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(13, 26)
        Me.lblDescripcion.TabIndex = 3
        Me.lblDescripcion.Text = "."
        '
        'dgvPalletDetail
        '
        Me.dgvPalletDetail.AllowUserToAddRows = False
        Me.dgvPalletDetail.AllowUserToDeleteRows = False
        Me.dgvPalletDetail.AllowUserToOrderColumns = True
        Me.dgvPalletDetail.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvPalletDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPalletDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPalletDetail.Location = New System.Drawing.Point(0, 104)
        Me.dgvPalletDetail.Name = "dgvPalletDetail"
        Me.dgvPalletDetail.RowHeadersVisible = False
        Me.dgvPalletDetail.RowHeadersWidth = 51
        Me.dgvPalletDetail.Size = New System.Drawing.Size(1456, 440)
        Me.dgvPalletDetail.TabIndex = 15
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnExportcsv)
        Me.GroupBox1.Controls.Add(Me.BtnImprimir)
        Me.GroupBox1.Controls.Add(Me.lblDesc)
        Me.GroupBox1.Controls.Add(Me.BtnExportar)
        Me.GroupBox1.Controls.Add(Me.lblDescripcion)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1456, 104)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'WarehousePalletCancelledDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1456, 544)
        Me.Controls.Add(Me.dgvPalletDetail)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehousePalletCancelledDetail"
        Me.Text = "Detalle Pedidos Cancelados"
        CType(Me.btnExportcsv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnImprimir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnExportar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDescripcion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPalletDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnExportcsv As Telerik.WinControls.UI.RadButton
    Friend WithEvents BtnImprimir As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnExportar As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblDescripcion As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgvPalletDetail As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
