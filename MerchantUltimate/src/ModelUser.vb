Module ModelUser
    ''' <summary>
    ''' The logged-in user's row from `user` (table 0, row 0), filled at login. The program reads
    ''' warehouse_id, printer1, printer2, user_fullname, email and the permission flags
    ''' (sales_reinvoicing, warehouse_changestock, warehouse_returns, product_publication_actions,
    ''' api_fedex_createlabel) from it.
    ''' </summary>
    Public ds_userinfo As DataSet

    ''' <summary>
    ''' True when the user may cancel orders from the warehouse lists (user.warehouse_cancel = 1).
    ''' An unknown user gets False, because _execScalar answers "0" when there is no row.
    ''' </summary>
    Public Function _CanCancel(user_id) As Boolean
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "SELECT warehouse_cancel FROM `user` WHERE user_id = @user_id"
        queryDataset.Parameters.AddWithValue("@user_id", user_id)
        Return _execScalar(queryDataset) = "1"
    End Function
End Module
