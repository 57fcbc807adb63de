<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RedPack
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
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.AccountCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.FolioInicialTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.FolioFinalTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.UserCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.AvailableLbl = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.AccountCB)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.StatusCB)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(676, 60)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Filtros"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Cuenta:"
        '
        'AccountCB
        '
        Me.AccountCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.AccountCB.Location = New System.Drawing.Point(65, 22)
        Me.AccountCB.Name = "AccountCB"
        Me.AccountCB.Size = New System.Drawing.Size(200, 20)
        Me.AccountCB.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(280, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Estatus:"
        '
        'StatusCB
        '
        Me.StatusCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "--Todos--"
        Me.StatusCB.Items.Add(RadListDataItem1)
        RadListDataItem2.Text = "Disponible"
        Me.StatusCB.Items.Add(RadListDataItem2)
        RadListDataItem3.Text = "Usado"
        Me.StatusCB.Items.Add(RadListDataItem3)
        Me.StatusCB.Location = New System.Drawing.Point(335, 22)
        Me.StatusCB.Name = "StatusCB"
        Me.StatusCB.Size = New System.Drawing.Size(120, 20)
        Me.StatusCB.TabIndex = 4
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(556, 18)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 30)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Buscar"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(676, 388)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.Text = "Resultado"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.FolioInicialTxt)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.FolioFinalTxt)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.UserCB)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.AvailableLbl)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 466)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(676, 88)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.Text = "Cargar folios"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 18)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Folio inicial:"
        '
        'FolioInicialTxt
        '
        Me.FolioInicialTxt.Location = New System.Drawing.Point(85, 22)
        Me.FolioInicialTxt.Name = "FolioInicialTxt"
        Me.FolioInicialTxt.Size = New System.Drawing.Size(100, 20)
        Me.FolioInicialTxt.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(195, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Folio final:"
        '
        'FolioFinalTxt
        '
        Me.FolioFinalTxt.Location = New System.Drawing.Point(265, 22)
        Me.FolioFinalTxt.Name = "FolioFinalTxt"
        Me.FolioFinalTxt.Size = New System.Drawing.Size(100, 20)
        Me.FolioFinalTxt.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 18)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Asignado a:"
        '
        'UserCB
        '
        Me.UserCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.UserCB.Location = New System.Drawing.Point(85, 54)
        Me.UserCB.Name = "UserCB"
        Me.UserCB.Size = New System.Drawing.Size(280, 20)
        Me.UserCB.TabIndex = 14
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(380, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 26)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "Cargar folios"
        '
        'AvailableLbl
        '
        Me.AvailableLbl.Location = New System.Drawing.Point(380, 57)
        Me.AvailableLbl.Name = "AvailableLbl"
        Me.AvailableLbl.Size = New System.Drawing.Size(200, 18)
        Me.AvailableLbl.TabIndex = 16
        Me.AvailableLbl.Text = "Disponibles: 0"
        '
        'RedPack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 560)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "RedPack"
        Me.Text = "Folios RedPack"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents AccountCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FolioInicialTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FolioFinalTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents UserCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents AvailableLbl As Telerik.WinControls.UI.RadLabel
End Class
