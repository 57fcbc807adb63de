' Posts a caller-built JSON order payload to the Naviplastic endpoint stored in m_configuration
' and reports whether it was accepted. The request body, paired with either the response body or
' the exception message, is logged through _addRequestTrack. The function returns True only when
' the response's estatus is Pendiente.
Imports MySqlConnector
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web
Imports Newtonsoft.Json.Linq

Module ModelDropshippingNaviplastic

    Function _sendNaviplastic(strParams, sale_order_id) As Boolean
        Dim myCmd As New MySqlCommand
        myCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_NAVIPLASTIC';"
        Dim endpoint As String = _execScalar(myCmd)

        Dim myReq As HttpWebRequest = WebRequest.Create(endpoint)
        myReq.Headers("cache-control") = "no-cache"
        myReq.Headers("customnpl") = "<NAVIPLASTIC_API_KEY>"

        myReq.Method = "POST"
        myReq.ContentType = "application/json"
        Try

            Using myWriter As Stream = myReq.GetRequestStream
                ' The byte count is taken from the UTF-8 encoding rather than the string length,
                ' so a character such as ñ (two bytes) is written in full.
                myWriter.Write(Encoding.UTF8.GetBytes(strParams), 0, Encoding.UTF8.GetByteCount(strParams))
            End Using

            Dim data As String
            Using myRes As HttpWebResponse = myReq.GetResponse()
                Using stReader As IO.StreamReader = New StreamReader(myRes.GetResponseStream)
                    data = stReader.ReadToEnd
                End Using
            End Using

            ' Logging happens before parsing, so the raw response is kept even when it is not
            ' valid JSON; the parse failure then adds a second entry from the Catch block.
            _addRequestTrack(strParams, data, "0", sale_order_id, "Naviplastic")

            Dim jsonObj = JObject.Parse(data)
            Dim estatus = jsonObj.SelectToken("estatus")
            If estatus = "Pendiente" Then
                Return True
            End If
            Return False


        Catch ex As Exception
            _addRequestTrack(strParams, ex.Message, "0", sale_order_id, "Naviplastic")
            Return False
        End Try


    End Function
End Module
