''' <summary>
''' RedPack folios: the guide numbers bought from RedPack for its two accounts (m_configuration
''' RedPack_ID with sale_order_folio, RedPack_ID_2 with sale_order_folio_2), which the RedPack
''' return and warranty labels take one at a time (estatus 1 free, 0 used; user_id_assigned 0 is
''' shared by every user). Lists them and loads a new range.
''' </summary>
Public Class RedPack

    Private Sub RedPack_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT CONCAT('Cuenta 1: ', IFNULL((SELECT value FROM m_configuration WHERE name = 'RedPack_ID'), '')) AS account_name UNION ALL SELECT CONCAT('Cuenta 2: ', IFNULL((SELECT value FROM m_configuration WHERE name = 'RedPack_ID_2'), ''))"
        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_account_list")

        With AccountCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "account_name"
            .ValueMember = "account_name"
            .SelectedIndex = 0
        End With

        Dim _sqlCmdUser As New MySqlConnector.MySqlCommand
        ' User 0 is the shared pool every user draws from.
        _sqlCmdUser.CommandText = "SELECT 0 AS 'user_id', '--Compartido--' AS 'user_name' UNION SELECT user_id, user_name FROM `user` WHERE active = 1 ORDER BY 2"
        Dim ds_user As DataSet = _GetDataSet(_sqlCmdUser, "ds_user_list")

        With UserCB
            .DataSource = ds_user.Tables(0)
            .DisplayMember = "user_name"
            .ValueMember = "user_id"
            .SelectedIndex = 0
        End With

        StatusCB.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The folio table of the chosen account.
    ''' </summary>
    Private Function _FolioTable() As String
        If AccountCB.SelectedIndex = 1 Then
            Return "sale_order_folio_2"
        End If
        Return "sale_order_folio"
    End Function

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT f.folio, IF(f.estatus = 1, 'Disponible', 'Usado') AS estatus, f.user_id_assigned, IFNULL(u.user_name, 'Compartido') AS user_name " &
            "FROM " & _FolioTable() & " f LEFT JOIN `user` u ON u.user_id = f.user_id_assigned WHERE f.carrier_id = 6"

        ' Disponible is estatus 1, Usado estatus 0.
        If StatusCB.SelectedIndex > 0 Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND f.estatus = @estatus"
            _sqlCmd.Parameters.AddWithValue("@estatus", If(StatusCB.SelectedIndex = 1, 1, 0))
        End If
        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY f.folio"

        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_folios")
        DataGridView1.DataSource = ds.Tables(0)
        GroupBox2.Text = "Resultado: " & ds.Tables(0).Rows.Count & " registros"

        Dim _sqlCmdCount As New MySqlConnector.MySqlCommand
        _sqlCmdCount.CommandText = "SELECT COUNT(*) FROM " & _FolioTable() & " WHERE carrier_id = 6 AND estatus = 1"
        AvailableLbl.Text = "Disponibles: " & _execScalar(_sqlCmdCount)

    End Sub

    ''' <summary>
    ''' Adds the folios from the first to the last number as free RedPack folios of the chosen
    ''' user (or shared). Folios the account already has are left as they are.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim _folio_ini, _folio_fin As Integer
        If Not Integer.TryParse(FolioInicialTxt.Text, _folio_ini) Or Not Integer.TryParse(FolioFinalTxt.Text, _folio_fin) Then
            MsgBox("Capture el folio inicial y el final", vbCritical, "Error")
            Exit Sub
        End If
        If _folio_fin < _folio_ini Then
            MsgBox("El folio final debe ser mayor o igual al inicial", vbCritical, "Error")
            Exit Sub
        End If

        Dim _loaded As Integer = 0
        For _folio As Integer = _folio_ini To _folio_fin
            Dim _sqlCmd As New MySqlConnector.MySqlCommand
            _sqlCmd.CommandText = "INSERT IGNORE INTO " & _FolioTable() & " (folio, carrier_id, estatus, user_id_assigned) VALUES (@folio, 6, 1, @user_id_assigned)"
            _sqlCmd.Parameters.AddWithValue("@folio", _folio)
            _sqlCmd.Parameters.AddWithValue("@user_id_assigned", UserCB.SelectedValue)
            If _InsertUpdateData(_sqlCmd) Then
                _loaded = _loaded + 1
            End If
        Next

        FolioInicialTxt.Text = ""
        FolioFinalTxt.Text = ""
        _Search()
        MsgBox("Se cargaron " & _loaded & " folios", vbInformation, "Aviso")

    End Sub

End Class
