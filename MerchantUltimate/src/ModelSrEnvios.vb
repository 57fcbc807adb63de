' Calls three external shipping HTTP endpoints, each reading its URL from the m_configuration
' table by name through _execScalar just before the request. _getSrEnviosQuote posts a JSON string
' from the caller and returns the raw reply. QuoteByZip builds a typed request from a dictionary,
' posts it with RestSharp and turns the reply into rows of provider, service level, days and total
' price, kept only when a lookup in sr_envios_providers succeeds. _getSrEnviosShippingEstatus
' posts one carrier and tracking number and returns the reply text. The calls share no state and
' can be made in any order.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Text
Imports MerchantBLLWPF.Modelos.SrEnvios
Imports Newtonsoft.Json
Imports RestSharp
Imports MerchantBLLWPF.Modelos.SrEnvios.Quote

Module ModelSrEnvios
    ''' <summary>
    ''' The reply body and an exception message both come back as a plain String, so the return
    ''' value alone does not show whether the call worked. A connection failure, a write error or a
    ''' non-success status raised by GetResponse all end in the Catch.
    ''' </summary>
    Public Function _getSrEnviosQuote(strParams)
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_SKYDROPQUOTATION';"
        Dim url As String = _execScalar(cmd)
        Dim httpWebRequest As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        httpWebRequest.Headers("Authorization") = "Bearer " & "YOUR_API_TOKEN"
        httpWebRequest.Headers("cache-control") = "no-cache"
        httpWebRequest.Method = "POST"
        httpWebRequest.ContentType = "application/json"
        Dim streamWriter As Stream
        Dim httpResponse As HttpWebResponse
        Try
            streamWriter = httpWebRequest.GetRequestStream
            ' GetByteCount matches the length of the GetBytes array, so the whole UTF-8 body is
            ' written, including multi-byte characters.
            streamWriter.Write(Encoding.UTF8.GetBytes(strParams), 0, Encoding.UTF8.GetByteCount(strParams))
            httpResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            Dim _streamReader As New StreamReader(httpResponse.GetResponseStream())
            Return _streamReader.ReadToEnd()
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Needs the keys FromPostalcode, ToPostalcode, Height, Length, Weight and Width. A missing key
    ''' or a non-numeric size throws, which the Catch turns into Nothing. A non-OK status also
    ''' returns Nothing, and a reply with no matching providers returns an empty list.
    ''' </summary>
    Public Function QuoteByZip(allData As Dictionary(Of String, String)) As List(Of String())
        Try
            Dim response As New List(Of String())
            Dim request As New AtributosRequestQuoteByZipSkyDropx() With {.zip_from = allData("FromPostalcode"), .zip_to = allData("ToPostalcode"),
                                                                           .parcel = New Parcel() With {.height = CType(allData("Height"), Double), .length = CType(allData("Length"), Double),
                                                                           .weight = CType(allData("Weight"), Double), .width = CType(allData("Width"), Double)}}
            Dim cmd As New MySqlConnector.MySqlCommand
            cmd.CommandText = "select value from m_configuration where name = 'ENDPOINT_SRENVIOS'"
            Dim espoint As String = _execScalar(cmd)
            Dim myRequest As RestClient = New RestClient(espoint)
            ' The empty resource path sends the POST to the configured endpoint URL itself.
            Dim myRestRequest As RestRequest = New RestRequest(String.Empty, Method.POST, DataFormat.Json)
            myRestRequest.AddHeader("Authorization", "Bearer " & "YOUR_API_TOKEN")
            myRestRequest.AddHeader("Content-Type", "application/json")

            myRestRequest.AddJsonBody(JsonConvert.SerializeObject(request))
            Dim myResponse As IRestResponse = myRequest.Execute(myRestRequest)
            If myResponse.StatusCode = HttpStatusCode.OK Then
                Dim responseD As List(Of ResponseQuoteByZip) = JsonConvert.DeserializeObject(Of List(Of ResponseQuoteByZip))(myResponse.Content)
                For Each provider As ResponseQuoteByZip In responseD
                    ' The command that read the endpoint is reused here. Parameters.Clear runs on
                    ' each pass because otherwise @provider would be added again for every
                    ' provider.
                    cmd.CommandText = "SELECT * FROM sr_envios_providers WHERE provider=@provider"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@provider", provider.provider)
                    Dim _dt = _GetDataTable(cmd)
                    ' Each kept row is {provider, service_level_name, days as text,
                    ' total_pricing}. For example, an entry with days = 3 gives "3" as the third
                    ' item.
                    If Not IsNothing(_dt) Then response.Add({provider.provider, provider.service_level_name, CStr(provider.days), provider.total_pricing})
                Next
                Return response
            Else
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function
    Public Function _getSrEnviosShippingEstatus(carrier_name, tracking_number)
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_SKYDROPRADAR';"
        Dim url As String = _execScalar(cmd)
        ' Builds a tracking_numbers array with a single object that holds the carrier and tracking
        ' number given by the caller.
        Dim strParams As String = "{
                        ""tracking_numbers"": [
                            {
                                ""carrier"": """ & carrier_name & """,
                                ""tracking_number"": """ & tracking_number & """
                            }
                        ]
                    }"
        Dim httpWebRequest As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        httpWebRequest.Headers("Authorization") = "Bearer " & "YOUR_TRACKING_API_TOKEN"
        httpWebRequest.Headers("cache-control") = "no-cache"
        httpWebRequest.Method = "POST"
        httpWebRequest.ContentType = "application/json"
        Dim httpResponse As HttpWebResponse
        Try
            httpWebRequest.GetRequestStream.Write(Encoding.UTF8.GetBytes(strParams), 0, Encoding.UTF8.GetByteCount(strParams))
            httpResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)
            Dim _streamReader As New StreamReader(httpResponse.GetResponseStream())
            Return _streamReader.ReadToEnd()
        Catch ex As Exception
            ' Failures come back as a JSON object whose error is "1" and whose msg is the
            ' exception text. _getSrEnviosQuote returns the bare message instead.
            Return "{""error"":""1"", ""msg"":""" & ex.Message & """}"
        End Try
    End Function
End Module
