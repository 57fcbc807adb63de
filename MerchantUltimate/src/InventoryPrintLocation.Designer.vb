<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventoryPrintLocation
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InventoryPrintLocation))
        Me.Lista = New System.Windows.Forms.ListView()
        Me.ALMACEN = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PASILLO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.X = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Y = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Z = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.UBICACION = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ORDEN = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BtnBuscar = New System.Windows.Forms.Button()
        Me.CmbAlmacen = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.CmbPasillo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TexFolio = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Lista
        '
        Me.Lista.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ALMACEN, Me.PASILLO, Me.X, Me.Y, Me.Z, Me.UBICACION, Me.ORDEN})
        Me.Lista.FullRowSelect = True
        Me.Lista.GridLines = True
        Me.Lista.HideSelection = False
        Me.Lista.Location = New System.Drawing.Point(129, 308)
        Me.Lista.Name = "Lista"
        Me.Lista.Size = New System.Drawing.Size(509, 119)
        Me.Lista.TabIndex = 192
        Me.Lista.UseCompatibleStateImageBehavior = False
        Me.Lista.View = System.Windows.Forms.View.Details
        '
        'ALMACEN
        '
        Me.ALMACEN.Text = "ALMACEN"
        Me.ALMACEN.Width = 77
        '
        'PASILLO
        '
        Me.PASILLO.Text = "PASILLO"
        Me.PASILLO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PASILLO.Width = 68
        '
        'X
        '
        Me.X.Text = "X"
        Me.X.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.X.Width = 30
        '
        'Y
        '
        Me.Y.Text = "Y"
        Me.Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Y.Width = 30
        '
        'Z
        '
        Me.Z.Text = "Z"
        Me.Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Z.Width = 30
        '
        'UBICACION
        '
        Me.UBICACION.Text = "UBICACION"
        Me.UBICACION.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UBICACION.Width = 116
        '
        'ORDEN
        '
        Me.ORDEN.Text = "ORDEN"
        Me.ORDEN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BtnBuscar
        '
        Me.BtnBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBuscar.Image = CType(resources.GetObject("BtnBuscar.Image"), System.Drawing.Image)
        Me.BtnBuscar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBuscar.Location = New System.Drawing.Point(338, 77)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(27, 20)
        Me.BtnBuscar.TabIndex = 209
        Me.BtnBuscar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBuscar.UseVisualStyleBackColor = True
        '
        'CmbAlmacen
        '
        Me.CmbAlmacen.FormattingEnabled = True
        Me.CmbAlmacen.Items.AddRange(New Object() {"11-SYDAREX", "34-CTI"})
        Me.CmbAlmacen.Location = New System.Drawing.Point(187, 77)
        Me.CmbAlmacen.Name = "CmbAlmacen"
        Me.CmbAlmacen.Size = New System.Drawing.Size(121, 21)
        Me.CmbAlmacen.TabIndex = 210
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(126, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 211
        Me.Label1.Text = "PASILLO"
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimir.Image = My.Resources.Resources.printer
        Me.BtnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImprimir.Location = New System.Drawing.Point(552, 81)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(86, 29)
        Me.BtnImprimir.TabIndex = 212
        Me.BtnImprimir.Text = "Imprimir "
        Me.BtnImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnImprimir.UseVisualStyleBackColor = True
        '
        'CmbPasillo
        '
        Me.CmbPasillo.FormattingEnabled = True
        Me.CmbPasillo.Items.AddRange(New Object() {"REC", "N1", "DK01", "DK02", "DK03", "DK04", "DK05", "DK06", "DK07", "DK08", "DK09", "DK10", "DK11", "BF01", "BF02", "BF03", "BF04", "BF05", "BF06", "BF07", "BF08", "BF09", "BF10", "BF11", "PK02", "PK03", "PK04", "PK05", "CD01", "PEDIM", "A", "2704", "F", "2000", "B", "C", "TEBO", "D", "E", "ZB", "EMPAC", "MAQ", "AF", "Z1", "Z2", "Z3", "Z4", "Z5", "Z6", "Z7", "Z8", "Z9", "Z10", "Z11", "Z12", "Z13", "Z14", "Z15", "ZA", "AC", "AD", "Z18", "40TNA", "27", "M1", "M2", "M3", "M4", "M5", "M6", "M7", "M8", "M9", "M10", "M11", "M12", "M13", "M14", "M15", "M16", "M17", "M18", "M19", "M20", "X1", "X2", "X3", "X4", "X5", "X6", "X7", "X8", "X9", "X10", "MK", "X11", "X12", "X13", "X14", "X15", "X16", "X17", "X18", "X19", "X20", "X30", "X21", "X22", "X23", "X24", "X25", "X26", "X27", "X28", "X29", "SP1", "SP2", "SP3", "SP4", "SP5", "BA", "G1", "G2", "H", "I", "M21", "M22", "M23", "M24", "M25", "M26", "M27", "M28", "M29", "M30", "A3", "A4"})
        Me.CmbPasillo.Location = New System.Drawing.Point(187, 119)
        Me.CmbPasillo.Name = "CmbPasillo"
        Me.CmbPasillo.Size = New System.Drawing.Size(121, 21)
        Me.CmbPasillo.TabIndex = 213
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(126, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 214
        Me.Label2.Text = "ALMACEN"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(126, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 215
        Me.Label3.Text = "FOLIO INI."
        '
        'TexFolio
        '
        Me.TexFolio.Location = New System.Drawing.Point(187, 169)
        Me.TexFolio.Name = "TexFolio"
        Me.TexFolio.Size = New System.Drawing.Size(121, 20)
        Me.TexFolio.TabIndex = 216
        '
        'InventoryPrintLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.TexFolio)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbPasillo)
        Me.Controls.Add(Me.BtnImprimir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbAlmacen)
        Me.Controls.Add(Me.BtnBuscar)
        Me.Controls.Add(Me.Lista)
        Me.Name = "InventoryPrintLocation"
        Me.Text = "InventoryPrintLocation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Lista As ListView
    Friend WithEvents ALMACEN As ColumnHeader
    Friend WithEvents PASILLO As ColumnHeader
    Friend WithEvents X As ColumnHeader
    Friend WithEvents Y As ColumnHeader
    Friend WithEvents Z As ColumnHeader
    Friend WithEvents BtnBuscar As Button
    Friend WithEvents CmbAlmacen As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents UBICACION As ColumnHeader
    Friend WithEvents ORDEN As ColumnHeader
    Friend WithEvents BtnImprimir As Button
    Friend WithEvents CmbPasillo As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TexFolio As TextBox
End Class
