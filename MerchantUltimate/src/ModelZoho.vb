''' <summary>
''' Refreshes the Zoho access token: one reused command reads the token URL, client id, client
''' secret and refresh token from m_configuration, _ApiHandler posts them as a form body, and only
''' an OK answer with a non-empty access_token leads to the single write back.
''' </summary>
Module ModelZoho
    ''' <summary>
    ''' Trades the stored Zoho refresh token for a new access token (OAuth refresh_token grant),
    ''' saves it in TOKEN-REFRESH-ZOHO and returns it. On any failure the stored token is left as
    ''' it was and "" is returned.
    ''' </summary>
    Public Function _RefreshZohoToken() As String
        Try
            ' The same command serves every read by swapping CommandText; it gets its first
            ' parameter only for the final UPDATE.
            Dim cmd As New MySqlConnector.MySqlCommand
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'TOKEN-URL-ZOHO'"
            Dim _url As String = _execScalar(cmd)
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'client_id_zoho'"
            Dim _client_id As String = _execScalar(cmd)
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'client_secret_zoho'"
            Dim _client_secret As String = _execScalar(cmd)
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'refresh_token_zoho'"
            Dim _refresh_token As String = _execScalar(cmd)

            Dim response As RestSharp.IRestResponse = _ApiHandler(_url, RestSharp.Method.POST,
                New Dictionary(Of String, String) From {{"Content-Type", "application/x-www-form-urlencoded"}},
                New Dictionary(Of String, String) From {{"refresh_token", _refresh_token}, {"client_id", _client_id}, {"client_secret", _client_secret}, {"grant_type", "refresh_token"}})

            If response.StatusCode = Net.HttpStatusCode.OK Then
                ' A body without access_token yields Nothing, which the empty check below rejects;
                ' a body that is not JSON throws and ends in the Catch.
                Dim access_token As String = CStr(Newtonsoft.Json.Linq.JObject.Parse(response.Content).SelectToken("access_token"))
                If Not String.IsNullOrEmpty(access_token) Then
                    cmd.CommandText = "UPDATE m_configuration SET value = @value, date_upd = NOW() WHERE name = 'TOKEN-REFRESH-ZOHO'"
                    cmd.Parameters.AddWithValue("@value", access_token)
                    _InsertUpdateData(cmd)
                    Return access_token
                End If
            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
