' Uploads a month's worth of source spreadsheets to a remote server over SSH, has the server clean
' and process them, then runs MySQL balance calculations and keeps a log of processed date ranges.
' Five pickers fill the path boxes, and each accepts a file only if its path contains a keyword.
' The billing picker also sets fecha_ini and fecha_fin, which BtnLimpiar_Click later uses, so it
' must run before that handler. BtnLimpiar_Click uploads all five files, clears billing rows for
' the period, runs the remote steps and sp_calcula_saldo, and then enables BtnProcesar.
' BtnProcesar_Click checks its own picker range against the log before it recalculates ML balances
' and records that range.
Imports System
Imports MerchantBLLWPF.Modelos
Imports System.Data
Imports System.Data.SqlClient
Imports MySqlConnector
Imports System.Windows.Forms
Imports System.Math
Imports IDAutomation.Windows.Forms.LinearBarCode
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Public Class BalancesMK

    Public Registros As New DataTable

    ''' <summary>
    ''' Set only by BtnFile5_Click. BtnLimpiar_Click uses them as the bounds of its billing delete,
    ''' and it needs TexBill, which that handler fills only after setting them.
    ''' </summary>
    Public fecha_ini As Date
    Public fecha_fin As Date

    ''' <summary>
    ''' Fills the customer combo with enabled customers that have an active row in
    ''' balances_customers. SelectedIndex -1 leaves nothing chosen at start.
    ''' </summary>
    Private Sub BalancesMK_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmd As New MySqlCommand
        cmd.CommandText = "select customer_id, customer_name from customer where enable=1 and customer_id in (select customer_id from balances_customers where active=1)"
        Dim dt_customer As DataTable = _GetDataTable(cmd)
        With customerCB
            .DataSource = dt_customer
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = -1
        End With

    End Sub

    ''' <summary>
    ''' Picks the movements spreadsheet. Contains is a case-sensitive substring test on the full
    ''' path, so a folder named with "movements" also passes. Cancelling leaves the box as it was,
    ''' while a rejected file empties it.
    ''' </summary>
    Private Sub BtnFile1_Click(sender As Object, e As EventArgs) Handles BtnFile1.Click
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .DefaultExt = "txt"
            .Filter = "Excel Files|*.xlsx|Excel Files|*.xls"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If OpenFileDialog1.FileName.Contains("movements") Then
                TexMov.Text = OpenFileDialog1.FileName
            Else
                TexMov.Text = ""
                MessageBox.Show("Archivo incorrecto; favor de verificar", "Archivo Incorrecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the movements picker, but the path must contain "Liberaciones" and the
    ''' result goes to TexLib.
    ''' </summary>
    Private Sub BtnFile2_Click(sender As Object, e As EventArgs) Handles BtnFile2.Click
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .DefaultExt = "txt"
            .Filter = "Excel Files|*.xlsx|Excel Files|*.xls"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If OpenFileDialog1.FileName.Contains("Liberaciones") Then
                TexLib.Text = OpenFileDialog1.FileName
            Else
                TexLib.Text = ""
                MessageBox.Show("Archivo incorrecto; favor de verificar", "Archivo Incorrecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, requiring "Transacciones" in the path and filling TexTrans.
    ''' </summary>
    Private Sub BtnFile3_Click(sender As Object, e As EventArgs) Handles BtnFile3.Click
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .DefaultExt = "txt"
            .Filter = "Excel Files|*.xlsx|Excel Files|*.xls"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If OpenFileDialog1.FileName.Contains("Transacciones") Then
                TexTrans.Text = OpenFileDialog1.FileName
            Else
                TexTrans.Text = ""
                MessageBox.Show("Archivo incorrecto; favor de verificar", "Archivo Incorrecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, requiring "collection" in the path and filling TexCobr.
    ''' </summary>
    Private Sub BtnFile4_Click(sender As Object, e As EventArgs) Handles BtnFile4.Click
        With OpenFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .DefaultExt = "txt"
            .Filter = "Excel Files|*.xlsx|Excel Files|*.xls"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If OpenFileDialog1.FileName.Contains("collection") Then
                TexCobr.Text = OpenFileDialog1.FileName
            Else
                TexCobr.Text = ""
                MessageBox.Show("Archivo incorrecto; favor de verificar", "Archivo Incorrecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
        End If
    End Sub

    Private Sub BtnFile5_Click(sender As Object, e As EventArgs) Handles BtnFile5.Click
        ' Month and year are checked before the dialog opens because the period dates are built
        ' from them here and nowhere else.
        If CmbMes.Text = "" Or CmbAño.Text = "" Then
            MessageBox.Show("Debe seleccionar mes y año del archivo", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Builds a day-2 date string from the first two characters of the month text, for
            ' example "02/03/" plus the year for a month starting "03". CDate reads it in the
            ' current culture, so whether 02 is the day or the month depends on that culture. In a
            ' day-first culture, fecha_fin becomes the 2nd of the next month minus one day, which
            ' is the 1st of that month.
            fecha_ini = CDate("02" & "/" & CmbMes.Text.Substring(0, 2) & "/" & CmbAño.Text)
            fecha_fin = fecha_ini.AddMonths(1)
            fecha_fin = fecha_fin.AddDays(-1)
            labelPeriodo.Text = "Del " & fecha_ini.ToString("yyyy-MM-dd") & " al " & fecha_fin.ToString("yyyy-MM-dd")

            With OpenFileDialog1
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .DefaultExt = "txt"
                .Filter = "Excel Files|*.xlsx|Excel Files|*.xls"
                .FilterIndex = 1
                .RestoreDirectory = True
            End With
            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If OpenFileDialog1.FileName.Contains("BILL") Then
                    TexBill.Text = OpenFileDialog1.FileName
                Else
                    TexBill.Text = ""
                    MessageBox.Show("Archivo incorrecto; favor de verificar", "Archivo Incorrecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
            End If

        End If
    End Sub

    Private Sub BtnLimpiar_Click(sender As Object, e As EventArgs) Handles BtnLimpiar.Click

        Try

            ' All five paths must be set, and TexBill can only be set after the period dates
            ' exist.
            If TexMov.Text = "" Or TexLib.Text = "" Or TexCobr.Text = "" Or TexBill.Text = "" Or TexTrans.Text = "" Then
                MessageBox.Show("Se necesita seleccionar todos los archivos.", "Adjuntar Archivos", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim conexionSSH As New clsConexionSSH()
            Dim status As Boolean = False
            Dim cargasOk As Boolean = True

            ' Each file goes up under a fixed remote name whatever its local name is. The
            ' collections file is sent as .xls, the others as .xlsx. A failed copy changes
            ' its status icon, and the steps below are skipped.
            status = conexionSSH.CopiarArchivoSSHNew(TexMov.Text, "Movimientos.xlsx")
            If status = True Then
                Img01.Image = My.Resources.ok_16px
            Else
                Img01.Image = My.Resources.cancel_16px
                cargasOk = False
            End If
            ' Each icon is shown whether its copy succeeded or failed, so the user sees every
            ' file's result before the error message.
            Img01.Visible = True

            status = conexionSSH.CopiarArchivoSSHNew(TexLib.Text, "Liberaciones.xlsx")
            If status = True Then
                Img02.Image = My.Resources.ok_16px
            Else
                Img02.Image = My.Resources.cancel_16px
                cargasOk = False
            End If
            Img02.Visible = True

            status = conexionSSH.CopiarArchivoSSHNew(TexTrans.Text, "Transacciones.xlsx")
            If status = True Then
                Img03.Image = My.Resources.ok_16px
            Else
                Img03.Image = My.Resources.cancel_16px
                cargasOk = False
            End If
            Img03.Visible = True

            status = conexionSSH.CopiarArchivoSSHNew(TexCobr.Text, "Cobros.xls")
            If status = True Then
                Img04.Image = My.Resources.ok_16px
            Else
                Img04.Image = My.Resources.cancel_16px
                cargasOk = False
            End If
            Img04.Visible = True

            status = conexionSSH.CopiarArchivoSSHNew(TexBill.Text, "Billing.xlsx")
            If status = True Then
                Img05.Image = My.Resources.ok_16px
            Else
                Img05.Image = My.Resources.cancel_16px
                cargasOk = False
            End If
            Img05.Visible = True

            ' A failed upload, clean or process goes to the Catch below, whose message says so.
            If Not cargasOk Then Throw New Exception("Carga de archivos")

            Dim cmd As New MySqlCommand
            ' Removes billing rows whose Fecha_del_cargo falls in the period, with both bounds
            ' included by BETWEEN and written as yyyy-MM-dd. This runs after the uploads succeed
            ' and before the remote steps.
            cmd.CommandText = "Delete from m_bml_billing where Fecha_del_cargo between '" & fecha_ini.ToString("yyyy-MM-dd") & "' and '" & fecha_fin.ToString("yyyy-MM-dd") & "'"
            _InsertUpdateData(cmd)

            ' The remote clean and processing run in order, and each must return True before the
            ' next starts. Each success box is modal, so the next step waits until the user closes
            ' it.
            status = conexionSSH.EjecutarLimpiar()
            If Not status Then Throw New Exception("Limpiar")
            MessageBox.Show("Limpieza Terminada Correctamente", "Archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)

            status = conexionSSH.EjecutarProcesamineto()
            If Not status Then Throw New Exception("Procesamiento")
            MessageBox.Show("Procesamiento Terminado Correctamente", "Archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Dim cmdComision As New MySqlCommand
            ' Runs only after both remote steps have reported success.
            cmdComision.CommandText = "call sp_calcula_saldo()"
            _InsertUpdateData(cmdComision)

            ' This is the only place BtnProcesar is enabled, so it is reached only when every
            ' earlier step passes.
            BtnProcesar.Enabled = True

        Catch ex As Exception
            ' Every failure lands here, whether from an upload, the remote steps or a query, and
            ' ex's text is not shown. Files already copied and rows already deleted stay as they
            ' are.
            MessageBox.Show("Error en el proceso de Carga/Limpiar; Contacte al administrador", "Error proceso 1", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub


    Private Sub BtnBucar_Click(sender As Object, e As EventArgs) Handles BtnBucar.Click
        _Registros_Balance_Load()
    End Sub

    ''' <summary>
    ''' Rebuilds the log grid from the load log joined to user for the full name. Five unbound
    ''' columns are created first. Inserting the checkbox at index 0 shifts them to positions 1 to
    ''' 5, which is why they are set up by index afterwards.
    ''' </summary>
    Private Sub _Registros_Balance_Load()
        Dim cmd As New MySqlCommand
        DataGridProduct.Columns.Clear()
        DataGridProduct.DataSource = Nothing
        cmd.CommandText = "select bml.id, bml.date_inicio, bml.date_final, bml.status, us.user_fullname as usuario from bitacora_carga_balance_ml as bml
                            inner join user as us on bml.user_id = us.user_id"
        Dim dt As DataTable = _GetDataTable(cmd)
        DataGridProduct.ColumnCount = 5

        ' The checkbox column has no DataPropertyName, so its values live only in the grid and are
        ' not part of dt.
        Dim chk As New DataGridViewCheckBoxColumn()
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        DataGridProduct.Columns.Insert(0, chk)

        ' Each DataPropertyName matches a column alias of the query, which ties these columns to
        ' dt once it becomes the DataSource.
        DataGridProduct.Columns(1).Name = "id"
        DataGridProduct.Columns(1).HeaderText = "id"
        DataGridProduct.Columns(1).DataPropertyName = "id"
        DataGridProduct.Columns(1).ReadOnly = True
        DataGridProduct.Columns(1).Visible = False

        DataGridProduct.Columns(2).Name = "date_inicio"
        DataGridProduct.Columns(2).HeaderText = "date_inicio"
        DataGridProduct.Columns(2).DataPropertyName = "date_inicio"
        DataGridProduct.Columns(2).ReadOnly = True
        DataGridProduct.Columns(2).Visible = True

        DataGridProduct.Columns(3).Name = "date_final"
        DataGridProduct.Columns(3).HeaderText = "date_final"
        DataGridProduct.Columns(3).DataPropertyName = "date_final"
        DataGridProduct.Columns(3).ReadOnly = True
        DataGridProduct.Columns(3).Visible = True

        DataGridProduct.Columns(4).Name = "status"
        DataGridProduct.Columns(4).HeaderText = "status"
        DataGridProduct.Columns(4).DataPropertyName = "status"
        DataGridProduct.Columns(4).ReadOnly = True
        DataGridProduct.Columns(4).Visible = True

        ' The column's Name is "usario" while its DataPropertyName is "usuario", so any lookup by
        ' name must use "usario".
        DataGridProduct.Columns(5).Name = "usario"
        DataGridProduct.Columns(5).HeaderText = "usuario"
        DataGridProduct.Columns(5).DataPropertyName = "usuario"
        DataGridProduct.Columns(5).ReadOnly = True
        DataGridProduct.Columns(5).Visible = True

        DataGridProduct.AutoResizeColumns()
        DataGridProduct.DataSource = dt

    End Sub

    ''' <summary>
    ''' Uses the two date pickers, not fecha_ini and fecha_fin. Nothing runs if the range overlaps
    ''' one already in the log.
    ''' </summary>
    Private Sub BtnProcesar_Click(sender As Object, e As EventArgs) Handles BtnProcesar.Click
        Dim fechaInicio As Date = dtpfechainicio.Value
        Dim fechaFin As Date = dtpfechafin.Value

        ' Verificar si las fechas están dentro de algún intervalo existente en la tabla
        If Not FechasExistenEnBitacora(fechaInicio, fechaFin) Then
            Dim cmd As New MySqlCommand
            ' Deletes every balance_header_new row with suffix ML, whatever its dates, before the
            ' stored procedure rebuilds the balances.
            cmd.CommandText = "DELETE  From balance_header_new Where channel_suffix = 'ML'"
            _InsertUpdateData(cmd)

            cmd.CommandText = "call SP_calcula_balance_ml()"
            _InsertUpdateData(cmd)

            ' The same command object is reused. Parameters are added only for this insert, so the
            ' earlier statements carry none. Dates are sent as yyyy-MM-dd strings, which drops the
            ' time of day.
            cmd.CommandText = "INSERT INTO bitacora_carga_balance_ml (date_inicio,date_final,status,user_id,date_create) VALUES (@date_inicio,@date_final,'PROCESADO' , @user_id, NOW())"
            cmd.Parameters.AddWithValue("@date_inicio", dtpfechainicio.Value.ToString("yyyy-MM-dd"))
            cmd.Parameters.AddWithValue("@date_final", dtpfechafin.Value.ToString("yyyy-MM-dd"))
            ' The user id is read from the main window's label text.
            cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(cmd)

            MessageBox.Show("Procesamiento Terminado Correctamente", "Archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            MessageBox.Show("Las fechas ya existen en la tabla bitacora_carga_balance_ml", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If


    End Sub

    ''' <summary>
    ''' Returns True when either endpoint of the new range falls inside a logged range, bounds
    ''' included, or when the new range encloses a logged one. Times of day are ignored. An
    ''' empty log returns False.
    ''' </summary>
    Private Function FechasExistenEnBitacora(fechaInicio As Date, fechaFin As Date) As Boolean
        ' Dropping the time part keeps picker times from affecting the bound comparisons.
        fechaInicio = fechaInicio.Date
        fechaFin = fechaFin.Date
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT date_inicio, date_final FROM bitacora_carga_balance_ml"
        Dim dt As DataTable = _GetDataTable(cmd)
        ' A Nothing result counts as no overlap, so processing goes ahead.
        If dt Is Nothing Then Return False

        ' With one logged range covering days 5 to 10 of a month, a new range of days 1 to 4
        ' passes all three tests. Days 8 to 20 fail the first test, days 1 to 6 fail the second,
        ' and days 1 to 12 fail the third.
        For Each row As DataRow In dt.Rows
            ' A NULL date in the log would make Convert.ToDateTime throw, and BtnProcesar_Click
            ' does not catch it.
            Dim existenteInicio As Date = Convert.ToDateTime(row("date_inicio"))
            Dim existenteFin As Date = Convert.ToDateTime(row("date_final"))

            ' Verificar si la fecha de inicio está dentro del intervalo existente
            If fechaInicio >= existenteInicio AndAlso fechaInicio <= existenteFin Then
                Return True ' La fecha de inicio ya está contenida en un intervalo existente
            End If

            ' Verificar si la fecha de fin está dentro del intervalo existente
            If fechaFin >= existenteInicio AndAlso fechaFin <= existenteFin Then
                Return True ' La fecha de fin ya está contenida en un intervalo existente
            End If

            ' Catches a new range that encloses a logged one, the only overlap the two endpoint
            ' tests miss because neither new endpoint lies inside.
            If fechaInicio <= existenteInicio AndAlso fechaFin >= existenteFin Then
                Return True
            End If
        Next

        Return False ' Las fechas no están contenidas en ningún intervalo existente
    End Function


End Class
