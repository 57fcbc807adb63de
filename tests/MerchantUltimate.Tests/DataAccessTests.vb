' Data access through ModelMain and ModelReturns as the forms call them (clsConexion and
' clsConexionTransaccion underneath), against the MariaDB that .ci/run loaded. Each test makes its
' own rows under fresh names and ids.
Public Class DataAccessTests

    Private ReadOnly n As Integer = 700000000 + Rnd.Next(100000000)

    Public Sub New()
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
    End Sub

    Private Shared Function Cmd(text As String, ParamArray values() As Object) As MySqlCommand
        Dim c As New MySqlCommand(text)
        For i As Integer = 0 To values.Length - 1
            c.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return c
    End Function

    <Fact>
    Public Sub WriteReadAndNoRows()
        Dim name As String = "test.setting." & n

        ' Write: a row changed is True, none is False.
        Assert.True(ModelMain._InsertUpdateData(Cmd("INSERT INTO m_configuration (name, value, date_upd) VALUES (@p0, @p1, NOW())", name, "uno")))
        Assert.True(ModelMain._InsertUpdateData(Cmd("UPDATE m_configuration SET value = @p1 WHERE name = @p0", name, "dos")))
        Assert.False(ModelMain._InsertUpdateData(Cmd("UPDATE m_configuration SET value = 'x' WHERE name = @p0", name & ".none")))

        ' INSERT ...; SELECT LAST_INSERT_ID() in one command gives the new id.
        Dim id As String = ModelMain._execScalar(Cmd("INSERT INTO `return` (product_id, tracking_number, current_status, user_id) VALUES (1001, @p0, 1, 1);SELECT LAST_INSERT_ID()", "T" & n))
        Assert.Equal("T" & n, Sql("SELECT tracking_number FROM `return` WHERE id_return = @p0", id))

        ' Read.
        Dim dt As DataTable = ModelMain._GetDataTable(Cmd("SELECT * FROM m_configuration WHERE name = @p0", name))
        Assert.Equal("dos", dt.Rows(0)("value"))
        Dim ds As DataSet = ModelMain._GetDataSet(Cmd("SELECT value FROM m_configuration WHERE name = @p0", name), "ds")
        Assert.Equal("dos", ds.Tables(0).Rows(0)("value"))
        Assert.Equal("127.0.0.1", Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.MDIStatus_lbl.Text)

        ' No rows: the tables come back as Nothing, the scalar as "0", the data set with an empty table.
        Assert.Null(ModelMain._GetDataTable(Cmd("SELECT * FROM m_configuration WHERE name = @p0", name & ".none")))
        Assert.Null(ModelMain._GetDataTableWithoutConstraints(Cmd("SELECT * FROM m_configuration WHERE name = @p0", name & ".none")))
        Assert.Equal("0", ModelMain._execScalar(Cmd("SELECT value FROM m_configuration WHERE name = @p0", name & ".none")))
        Assert.Equal(0, ModelMain._GetDataSet(Cmd("SELECT value FROM m_configuration WHERE name = @p0", name & ".none"), "ds").Tables(0).Rows.Count)
    End Sub

    ' ModelMain catches nothing: the server's error reaches the caller, and nothing is written.
    <Fact>
    Public Sub FailingStatementReachesTheCaller()
        Dim name As String = "test.setting." & n
        ModelMain._InsertUpdateData(Cmd("INSERT INTO m_configuration (name, value) VALUES (@p0, 'uno')", name))

        Dim dup = Assert.Throws(Of MySqlException)(Function() ModelMain._InsertUpdateData(Cmd("INSERT INTO m_configuration (name, value) VALUES (@p0, 'dos')", name)))
        Assert.Equal(MySqlErrorCode.DuplicateKeyEntry, dup.ErrorCode)
        Assert.Equal("uno", Sql("SELECT GROUP_CONCAT(value) FROM m_configuration WHERE name = @p0", name))

        Dim missing = Assert.Throws(Of MySqlException)(Function() ModelMain._GetDataTable(Cmd("SELECT * FROM no_such_table WHERE id = @p0", n)))
        Assert.Equal(MySqlErrorCode.NoSuchTable, missing.ErrorCode)
    End Sub

    ' ModelReturns._addReturn: the `return` row and its first track are written before the
    ' transaction; header, detail and tracking are written together or not at all.
    <Fact>
    Public Sub ReturnIsWrittenWholeOrRolledBack()
        For Each so As Integer In {n, n + 1}
            Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number, tracking_number) VALUES (@p0, 27, 1, CONCAT('R-', @p0), '')", so)
            Sql("INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, user_id) VALUES (@p0, CONCAT('F', @p0), 'AMPM', 1)", so)
        Next

        ' Carrier 47 (AMPM) exists: everything is committed.
        Dim id As Integer = ModelReturns._addReturn(1001, "SKU-1001", "R-" & n, 1, "D" & n, 47, "1", 1, 1, 2, "caja rota", n.ToString())
        Assert.Equal("D" & n & "|1", Sql("SELECT CONCAT(r.tracking_number, '|', COUNT(t.id)) FROM `return` r JOIN return_track t ON t.return_id = r.id_return WHERE r.id_return = @p0", id))
        Assert.Equal("1|F" & n & "|AMPM|D" & n & "|2|2", Sql("SELECT CONCAT(h.status_id, '|', d.trackingNumber_forward, '|', d.carrierName_return, '|', d.trackingNumber_return, '|', d.quantity, '|', t.status_id) FROM return_header h JOIN return_detail d ON d.id_return = h.id_return JOIN return_tracking t ON t.id_return = h.id_return WHERE h.sale_order_id = @p0", n))

        ' An unknown carrier fails after the header was inserted: the return, its track row and the
        ' header are rolled back and the error reaches the caller.
        Assert.Throws(Of IndexOutOfRangeException)(Function() ModelReturns._addReturn(1001, "SKU-1001", "R-" & (n + 1), 1, "D" & (n + 1), 999999, "1", 1, 1, 1, "", (n + 1).ToString()))
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM `return` WHERE tracking_number = @p0", "D" & (n + 1)))
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM return_track WHERE return_id > @p0 AND return_id NOT IN (SELECT id_return FROM `return`)", id))
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM return_header WHERE sale_order_id = @p0", n + 1))
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM return_detail WHERE trackingNumber_return = @p0", "D" & (n + 1)))
    End Sub

    ' ReturnsForm "Guardar" on a return already received: the receipt date stays.
    <Fact>
    Public Sub ReceivedDateStaysWhenAReceivedReturnIsSavedAgain()
        Dim id As String = Sql("INSERT INTO `return` (product_id, tracking_number, current_status, date_received, user_id) VALUES (1001, @p0, 2, '2026-01-05 09:30:00', 1);SELECT LAST_INSERT_ID()", "T" & n)
        ModelReturns._updReturnStatus(2, id)
        Assert.Equal("2026-01-05 09:30:00|2", Sql("SELECT CONCAT(DATE_FORMAT(date_received, '%Y-%m-%d %H:%i:%s'), '|', current_status) FROM `return` WHERE id_return = @p0", id))
    End Sub

End Class
