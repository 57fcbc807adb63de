<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventoryReportConciliation_vb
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
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InventoryReportConciliation_vb))
        Me.GrupoCaptura = New System.Windows.Forms.GroupBox()
        Me.dgvConciliation = New System.Windows.Forms.DataGridView()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnExportar = New Telerik.WinControls.UI.RadButton()
        Me.GroupFolio = New System.Windows.Forms.GroupBox()
        Me.TexConteo = New Telerik.WinControls.UI.RadTextBox()
        Me.TexSku = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnImprimir = New Telerik.WinControls.UI.RadButton()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.ActionMerchantCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.BtnBuscar = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.GrupoCaptura.SuspendLayout()
        CType(Me.dgvConciliation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupFolio.SuspendLayout()
        CType(Me.TexConteo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnImprimir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnBuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrupoCaptura
        '
        Me.GrupoCaptura.Controls.Add(Me.dgvConciliation)
        Me.GrupoCaptura.Controls.Add(Me.DataGridView1)
        Me.GrupoCaptura.Location = New System.Drawing.Point(3, 87)
        Me.GrupoCaptura.Margin = New System.Windows.Forms.Padding(1)
        Me.GrupoCaptura.Name = "GrupoCaptura"
        Me.GrupoCaptura.Padding = New System.Windows.Forms.Padding(1)
        Me.GrupoCaptura.Size = New System.Drawing.Size(1250, 399)
        Me.GrupoCaptura.TabIndex = 57
        Me.GrupoCaptura.TabStop = False
        Me.GrupoCaptura.Text = "Reporte de Conciliacion"
        '
        'dgvConciliation
        '
        Me.dgvConciliation.AllowUserToAddRows = False
        Me.dgvConciliation.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvConciliation.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllHeaders
        Me.dgvConciliation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvConciliation.Location = New System.Drawing.Point(9, 18)
        Me.dgvConciliation.Name = "dgvConciliation"
        Me.dgvConciliation.Size = New System.Drawing.Size(1237, 374)
        Me.dgvConciliation.TabIndex = 13
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14})
        Me.DataGridView1.Location = New System.Drawing.Point(1, 487)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(419, 131)
        Me.DataGridView1.TabIndex = 14
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "warehouse_id"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Inventory_id"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "zoneid"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Pasillo"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "teamid"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "CostoU.(s/IVA)"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "CostoU.(c/IVA)"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Descuento"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Total(c/IVA)"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Referencia"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Estatus"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "LineaID"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "CantRec"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "purchase_order_line_status_id"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Visible = False
        '
        'btnExportar
        '
        Me.btnExportar.Location = New System.Drawing.Point(608, 26)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(75, 23)
        Me.btnExportar.TabIndex = 14
        Me.btnExportar.Text = "&Exportar"
        Me.btnExportar.ThemeName = "Fluent"
        '
        'GroupFolio
        '
        Me.GroupFolio.BackColor = System.Drawing.Color.White
        Me.GroupFolio.Controls.Add(Me.TexConteo)
        Me.GroupFolio.Controls.Add(Me.btnExportar)
        Me.GroupFolio.Controls.Add(Me.TexSku)
        Me.GroupFolio.Controls.Add(Me.BtnImprimir)
        Me.GroupFolio.Controls.Add(Me.Label9)
        Me.GroupFolio.Controls.Add(Me.ActionMerchantCB)
        Me.GroupFolio.Controls.Add(Me.BtnBuscar)
        Me.GroupFolio.Controls.Add(Me.RadLabel1)
        Me.GroupFolio.Location = New System.Drawing.Point(7, 4)
        Me.GroupFolio.Name = "GroupFolio"
        Me.GroupFolio.Size = New System.Drawing.Size(698, 79)
        Me.GroupFolio.TabIndex = 58
        Me.GroupFolio.TabStop = False
        Me.GroupFolio.Text = "Busqueda de SKU"
        '
        'TexConteo
        '
        Me.TexConteo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TexConteo.Location = New System.Drawing.Point(213, 19)
        Me.TexConteo.MaxLength = 100
        Me.TexConteo.Name = "TexConteo"
        Me.TexConteo.ReadOnly = True
        Me.TexConteo.Size = New System.Drawing.Size(36, 20)
        Me.TexConteo.TabIndex = 48
        Me.TexConteo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TexConteo.Visible = False
        '
        'TexSku
        '
        Me.TexSku.Location = New System.Drawing.Point(81, 44)
        Me.TexSku.Name = "TexSku"
        Me.TexSku.Size = New System.Drawing.Size(476, 24)
        Me.TexSku.TabIndex = 5
        Me.TexSku.ThemeName = "Fluent"
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Image = My.Resources.Resources.printer
        Me.BtnImprimir.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnImprimir.Location = New System.Drawing.Point(563, 15)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(23, 23)
        Me.BtnImprimir.TabIndex = 8
        Me.BtnImprimir.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 18)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Buscar por"
        Me.Label9.UseWaitCursor = True
        '
        'ActionMerchantCB
        '
        Me.ActionMerchantCB.DropDownAnimationEnabled = True
        Me.ActionMerchantCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem3.Text = "TODOS"
        RadListDataItem4.Text = "SKU UNICO"
        Me.ActionMerchantCB.Items.Add(RadListDataItem3)
        Me.ActionMerchantCB.Items.Add(RadListDataItem4)
        Me.ActionMerchantCB.Location = New System.Drawing.Point(82, 19)
        Me.ActionMerchantCB.Name = "ActionMerchantCB"
        Me.ActionMerchantCB.Size = New System.Drawing.Size(119, 20)
        Me.ActionMerchantCB.TabIndex = 4
        '
        'BtnBuscar
        '
        Me.BtnBuscar.Image = My.Resources.Resources.if_Find_132785
        Me.BtnBuscar.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnBuscar.Location = New System.Drawing.Point(563, 42)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(23, 23)
        Me.BtnBuscar.TabIndex = 6
        Me.BtnBuscar.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(16, 47)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(55, 18)
        Me.RadLabel1.TabIndex = 39
        Me.RadLabel1.Text = "Seller Sku"
        '
        'InventoryReportConciliation_vb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1256, 488)
        Me.Controls.Add(Me.GroupFolio)
        Me.Controls.Add(Me.GrupoCaptura)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InventoryReportConciliation_vb"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "InventoryReportConciliation_vb"
        Me.ThemeName = "Fluent"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GrupoCaptura.ResumeLayout(False)
        CType(Me.dgvConciliation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupFolio.ResumeLayout(False)
        Me.GroupFolio.PerformLayout()
        CType(Me.TexConteo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnImprimir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnBuscar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrupoCaptura As GroupBox
    Friend WithEvents dgvConciliation As DataGridView
    Friend WithEvents btnExportar As Telerik.WinControls.UI.RadButton
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As DataGridViewTextBoxColumn
    Friend WithEvents GroupFolio As GroupBox
    Friend WithEvents TexConteo As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TexSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnImprimir As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents BtnBuscar As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
End Class
