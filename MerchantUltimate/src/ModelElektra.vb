' Tells the Elektra marketplace to start handling one order. It posts an empty JSON body to an
' order-specific URL, built from the ENDPOINT_EK_ORDERS configuration value, and authenticates
' with the caller's bearer token.
Imports MySqlConnector
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web

Module ModelElektra

    ''' <summary>
    ''' Returns True when the marketplace accepted the call, and False on any error (a network
    ''' error or an HTTP error status), which is caught here.
    ''' </summary>
    Function _EK_starthandling(ByVal reference_order_number As String, ByVal token As String) As Boolean

        Dim myCmd As New MySqlCommand
        myCmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_EK_ORDERS';"
        Dim endpoint As String = _execScalar(myCmd)

        ' The order number is appended directly, so the configured endpoint must end with a
        ' separator: ".../orders/" plus "123" gives ".../orders/123/start-handling".
        Dim myReq As HttpWebRequest = WebRequest.Create(endpoint & reference_order_number & "/start-handling")
        Try
            myReq.Headers("Authorization") = "Bearer " & token
            myReq.Headers("cache-control") = "no-cache"

            myReq.Method = "POST"
            myReq.ContentType = "application/json"
            Dim strParams = ""

            Using myWriter As Stream = myReq.GetRequestStream
                myWriter.Write(Encoding.UTF8.GetBytes(strParams), 0, Encoding.UTF8.GetBytes(strParams).Count)
            End Using

            ' The response body is read but not inspected, so any non-error status counts as
            ' accepted.
            Using myRes As HttpWebResponse = myReq.GetResponse()
                Using stReader As IO.StreamReader = New StreamReader(myRes.GetResponseStream)
                    Dim data As String = stReader.ReadToEnd
                End Using
            End Using
            Return True


        Catch ex As Exception
            Return False
        End Try


    End Function

End Module
