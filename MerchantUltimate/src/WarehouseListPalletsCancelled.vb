' Lists cancelled pallets for a chosen warehouse, date range and batch text, and opens a detail
' window for a pallet when its row is double-clicked. On load, the warehouse list is filled and
' the date pickers get a default range. The search button copies the filters into the form's
' fields and loads the grid from the cancelled-pallets query. Double-clicking a row looks up that
' pallet's detail and shows it in a separate window.
Imports MerchantBLLWinForm.AccessData
Imports MerchantBLLWPF.Modelos
Imports Telerik.WinControls

Public Class WarehouseListPalletsCancelled

    Public dtPallets As DataTable
    Public dtWareHouse As DataTable
    Public dtPalletDetail As DataTable

    Public UserId As String
    Public UserName As String

    Public ds_userinfo As DataSet

    ''' <summary>
    ''' These fields hold the filters of the latest search; Batch is also reused by the double-click
    ''' handler.
    ''' </summary>
    Dim check As Boolean
    Dim todos As Boolean
    Dim fechaini As Date
    Dim fechafin As Date
    Dim id_almacen As Integer = 0
    Dim Batch As String = String.Empty

    Dim cnn As New AD_WarehouseControlCancelados
    Public listadopallets As New AD_ListadoPallets
    Public palletdetail As New AD_DetallePallet

    Private Sub WarehouseListPalletsCancelled_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            dtWareHouse = listadopallets.GetWareHouse()
            WarehouseIdCB.DataSource = dtWareHouse
            WarehouseIdCB.ValueMember = "carrier_id"
            WarehouseIdCB.DisplayMember = "carrier_name"
            ' Selects the first warehouse row, so the list must contain at least one row when the
            ' form loads.
            WarehouseIdCB.SelectedIndex = 0

            dtpFechaInicio.Value = DateTime.Now
            dtpFechaFin.Value = DateTime.Now
            ' The default range runs from now to the same time tomorrow. For example, opening at
            ' 10:00 gives 10:00 today through 10:00 the next day.
            dtpFechaFin.Value = dtpFechaFin.Value.AddDays(1)

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub BtnBuscarPallets_Click(sender As Object, e As EventArgs) Handles BtnBuscarPallets.Click
        Try

            ' SelectedValue is the carrier_id column of the chosen warehouse row.
            id_almacen = Convert.ToInt32(WarehouseIdCB.SelectedValue)
            fechaini = Me.dtpFechaInicio.Value
            fechafin = Me.dtpFechaFin.Value
            Batch = SearchTxt.Text
            ' Full date and time values are compared, so equal dates with a later start time are
            ' also rejected.
            If fechaini > fechafin Then
                RadMessageBox.Show("la fecha inicial no puede ser mayor a la fecha final, verifique.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Sub
            Else

                ' Both checkboxes become boolean flags that go to the query along with the dates,
                ' warehouse and batch text.
                If (chb_FilterByDate.Checked = True) Then check = True Else check = False
                If (chb_FilterByAll.Checked = True) Then todos = True Else todos = False
                dtPallets = cnn.GetPalletsCancelled(fechaini, fechafin, check, id_almacen, todos, Batch)

                If dtPallets.Rows.Count > 0 AndAlso dtPallets IsNot Nothing Then
                    dgvPalletsList.Columns(0).Visible = False
                    dgvPalletsList.Columns(1).Visible = False
                    dgvPalletsList.Columns(2).Visible = False
                    dgvPalletsList.Columns(3).Visible = False
                    dgvPalletsList.Columns(4).Visible = False
                    dgvPalletsList.Columns(5).Visible = False

                    dgvPalletsList.DataSource = dtPallets
                    ' Columns are hidden by header name only when present, so a result set without
                    ' one of these columns does not throw.
                    If dgvPalletsList.Columns("Id") IsNot Nothing Then
                        dgvPalletsList.Columns("Id").Visible = False
                    End If
                    If dgvPalletsList.Columns("Id tipo pallet") IsNot Nothing Then
                        dgvPalletsList.Columns("Id tipo pallet").Visible = False
                    End If

                    If dgvPalletsList.Columns("Id Entrego") IsNot Nothing Then
                        dgvPalletsList.Columns("Id Entrego").Visible = False
                    End If

                    If dgvPalletsList.Columns("Id Recibio") IsNot Nothing Then
                        dgvPalletsList.Columns("Id Recibio").Visible = False
                    End If
                Else
                    ' Clearing the grid keeps results from an earlier search from staying on
                    ' screen.
                    dgvPalletsList.DataSource = Nothing
                    RadMessageBox.Show("Sin resultados de la búsqueda", "Info", MessageBoxButtons.OK, RadMessageIcon.Info)
                End If
            End If

        Catch ex As Exception
            ' Errors are shown to the user instead of being propagated.
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    Private Sub dgvPalletsList_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPalletsList.CellDoubleClick
        Try
            ' Double-clicking a header gives a row index of -1, which has no pallet to open.
            If e.RowIndex < 0 Then Exit Sub
            Dim fila As DataGridViewRow = dgvPalletsList.Rows(e.RowIndex)
            ' This overwrites Batch with the row's pallet number. The search handler reads
            ' SearchTxt again before each query, so the two uses do not interfere.
            Batch = Convert.ToString(fila.Cells("#Pallet").Value)
            Dim tipo As String = fila.Cells("Tipo").Value.ToString()

            dtPalletDetail = palletdetail.GetPalletDetail(Batch)

            If dtPalletDetail IsNot Nothing AndAlso dtPalletDetail.Rows.Count > 0 Then
                Dim newDetail As MerchantBLLWinForm.DetallePallet
                newDetail = New MerchantBLLWinForm.DetallePallet(dtPalletDetail, Batch, tipo)
                newDetail.StartPosition = FormStartPosition.CenterParent
                ' Shown without blocking, with this form as owner, so several detail windows can
                ' be open at once.
                newDetail.Show(Me)
            Else
                RadMessageBox.Show("Sin resultados de la búsqueda", "Info", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub


End Class
