<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WarehouseTransferForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseTransferForm))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.supplier_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.line_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.source_location_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.source_location_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.destination_location_text = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.destination_location_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.LblLoadComplete = New Telerik.WinControls.UI.RadLabel()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtSearchSku = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.TransferIDTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.DestinationLocationCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.SourceLocationCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.TransReferenceTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.Label23 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchProductName = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.CBSupplier_id = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.cmdImportarExcel = New Telerik.WinControls.UI.RadButton()
        Me.pgbtransferencias = New Telerik.WinControls.UI.RadProgressBar()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblLoadComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TxtSearchSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransferIDTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DestinationLocationCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceLocationCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TransReferenceTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearchProductName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBSupplier_id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdImportarExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pgbtransferencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pgbtransferencias)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 124)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(806, 255)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.product_id, Me.seller_sku, Me.product_name, Me.supplier_name, Me.quantity, Me.line_id, Me.source_location_name, Me.source_location_id, Me.destination_location_text, Me.destination_location_id})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 18)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(800, 234)
        Me.DataGridView1.TabIndex = 0
        '
        'product_id
        '
        Me.product_id.HeaderText = "Sku"
        Me.product_id.Name = "product_id"
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        '
        'product_name
        '
        Me.product_name.HeaderText = "Item"
        Me.product_name.Name = "product_name"
        '
        'supplier_name
        '
        Me.supplier_name.HeaderText = "Proveedor"
        Me.supplier_name.Name = "supplier_name"
        '
        'quantity
        '
        Me.quantity.HeaderText = "Cantidad"
        Me.quantity.Name = "quantity"
        '
        'line_id
        '
        Me.line_id.HeaderText = "line_id"
        Me.line_id.Name = "line_id"
        Me.line_id.Visible = False
        '
        'source_location_name
        '
        Me.source_location_name.HeaderText = "Origen"
        Me.source_location_name.Name = "source_location_name"
        '
        'source_location_id
        '
        Me.source_location_id.HeaderText = "source_location_id"
        Me.source_location_id.Name = "source_location_id"
        Me.source_location_id.Visible = False
        '
        'destination_location_text
        '
        Me.destination_location_text.HeaderText = "Destino"
        Me.destination_location_text.Name = "destination_location_text"
        '
        'destination_location_id
        '
        Me.destination_location_id.HeaderText = "destionation_location_id"
        Me.destination_location_id.Name = "destination_location_id"
        Me.destination_location_id.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.SourceLBL)
        Me.GroupBox3.Controls.Add(Me.LblLoadComplete)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 379)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(806, 40)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'SourceLBL
        '
        Me.SourceLBL.Location = New System.Drawing.Point(207, 15)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Size = New System.Drawing.Size(12, 18)
        Me.SourceLBL.TabIndex = 28
        Me.SourceLBL.Text = "1"
        Me.SourceLBL.Visible = False
        '
        'LblLoadComplete
        '
        Me.LblLoadComplete.Location = New System.Drawing.Point(163, 20)
        Me.LblLoadComplete.Name = "LblLoadComplete"
        Me.LblLoadComplete.Size = New System.Drawing.Size(12, 18)
        Me.LblLoadComplete.TabIndex = 1
        Me.LblLoadComplete.Text = "0"
        Me.LblLoadComplete.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(719, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Guardar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdImportarExcel)
        Me.GroupBox1.Controls.Add(Me.TxtSearchSku)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TransferIDTxt)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.CommentsTXT)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.DestinationLocationCB)
        Me.GroupBox1.Controls.Add(Me.SourceLocationCB)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TransReferenceTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtSearchSellerSku)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.TxtSearchProductName)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.CBSupplier_id)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(806, 124)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'TxtSearchSku
        '
        Me.TxtSearchSku.Location = New System.Drawing.Point(509, 96)
        Me.TxtSearchSku.Name = "TxtSearchSku"
        Me.TxtSearchSku.Size = New System.Drawing.Size(171, 20)
        Me.TxtSearchSku.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(474, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 18)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Sku:"
        '
        'TransferIDTxt
        '
        Me.TransferIDTxt.Location = New System.Drawing.Point(62, 12)
        Me.TransferIDTxt.Name = "TransferIDTxt"
        Me.TransferIDTxt.ReadOnly = True
        Me.TransferIDTxt.Size = New System.Drawing.Size(114, 20)
        Me.TransferIDTxt.TabIndex = 25
        Me.TransferIDTxt.Text = "0"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(14, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 18)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "IdTrans:"
        '
        'CommentsTXT
        '
        Me.CommentsTXT.Location = New System.Drawing.Point(246, 15)
        Me.CommentsTXT.Multiline = True
        Me.CommentsTXT.Name = "CommentsTXT"
        Me.CommentsTXT.RootElement.StretchVertically = True
        Me.CommentsTXT.Size = New System.Drawing.Size(192, 100)
        Me.CommentsTXT.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(207, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 18)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Nota:"
        '
        'DestinationLocationCB
        '
        Me.DestinationLocationCB.DropDownAnimationEnabled = True
        Me.DestinationLocationCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DestinationLocationCB.Location = New System.Drawing.Point(62, 91)
        Me.DestinationLocationCB.Name = "DestinationLocationCB"
        Me.DestinationLocationCB.Size = New System.Drawing.Size(178, 20)
        Me.DestinationLocationCB.TabIndex = 20
        '
        'SourceLocationCB
        '
        Me.SourceLocationCB.DropDownAnimationEnabled = True
        Me.SourceLocationCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.SourceLocationCB.Location = New System.Drawing.Point(62, 64)
        Me.SourceLocationCB.Name = "SourceLocationCB"
        Me.SourceLocationCB.Size = New System.Drawing.Size(178, 20)
        Me.SourceLocationCB.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(14, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 18)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Destino:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(19, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 18)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Origen:"
        '
        'TransReferenceTxt
        '
        Me.TransReferenceTxt.Location = New System.Drawing.Point(62, 38)
        Me.TransReferenceTxt.Name = "TransReferenceTxt"
        Me.TransReferenceTxt.Size = New System.Drawing.Size(114, 20)
        Me.TransReferenceTxt.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 18)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Ref.:"
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(509, 44)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(171, 20)
        Me.TxtSearchSellerSku.TabIndex = 11
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(448, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 18)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "SellerSku:"
        '
        'TxtSearchProductName
        '
        Me.TxtSearchProductName.Location = New System.Drawing.Point(509, 70)
        Me.TxtSearchProductName.Name = "TxtSearchProductName"
        Me.TxtSearchProductName.Size = New System.Drawing.Size(171, 20)
        Me.TxtSearchProductName.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(450, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 18)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Producto:"
        '
        'CBSupplier_id
        '
        Me.CBSupplier_id.AccessibleName = ""
        Me.CBSupplier_id.DropDownAnimationEnabled = True
        Me.CBSupplier_id.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBSupplier_id.Location = New System.Drawing.Point(509, 12)
        Me.CBSupplier_id.Name = "CBSupplier_id"
        Me.CBSupplier_id.Size = New System.Drawing.Size(171, 20)
        Me.CBSupplier_id.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(444, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 18)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Proveedor:"
        '
        'cmdImportarExcel
        '
        Me.cmdImportarExcel.Location = New System.Drawing.Point(701, 73)
        Me.cmdImportarExcel.Name = "cmdImportarExcel"
        Me.cmdImportarExcel.Size = New System.Drawing.Size(93, 39)
        Me.cmdImportarExcel.TabIndex = 28
        Me.cmdImportarExcel.Text = "Importar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Excel"
        '
        'pgbtransferencias
        '
        Me.pgbtransferencias.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.pgbtransferencias.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pgbtransferencias.IntegralDash = True
        Me.pgbtransferencias.Location = New System.Drawing.Point(3, 236)
        Me.pgbtransferencias.Name = "pgbtransferencias"
        Me.pgbtransferencias.ShowProgressIndicators = True
        Me.pgbtransferencias.Size = New System.Drawing.Size(800, 16)
        Me.pgbtransferencias.Step = 1
        Me.pgbtransferencias.StepWidth = 5
        Me.pgbtransferencias.TabIndex = 2
        Me.pgbtransferencias.Text = "0 %"
        Me.pgbtransferencias.ThemeName = "Fluent"
        Me.pgbtransferencias.Visible = False
        '
        'WarehouseTransferForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(806, 419)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseTransferForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Transferencias"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.SourceLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblLoadComplete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TxtSearchSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransferIDTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DestinationLocationCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceLocationCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TransReferenceTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearchSellerSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearchProductName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBSupplier_id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdImportarExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pgbtransferencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LblLoadComplete As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TransferIDTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DestinationLocationCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents SourceLocationCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TransReferenceTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label23 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchProductName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CBSupplier_id As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents supplier_name As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents line_id As DataGridViewTextBoxColumn
    Friend WithEvents source_location_name As DataGridViewTextBoxColumn
    Friend WithEvents source_location_id As DataGridViewTextBoxColumn
    Friend WithEvents destination_location_text As DataGridViewTextBoxColumn
    Friend WithEvents destination_location_id As DataGridViewTextBoxColumn
    Friend WithEvents TxtSearchSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cmdImportarExcel As Telerik.WinControls.UI.RadButton
    Friend WithEvents pgbtransferencias As Telerik.WinControls.UI.RadProgressBar
End Class
