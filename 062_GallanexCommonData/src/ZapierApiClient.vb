' Sends one JSON HTTP request to a configured Zapier URL and captures the status, body and headers
' of the reply. Send validates the settings, sets method and defaults, adds authentication and
' then custom headers, writes a body for methods other than GET and DELETE, and reads the
' response. An HTTP error reply is returned as a normal response object rather than thrown, so
' callers must check StatusCode. The settings class is a plain property bag that also carries
' UI-oriented values such as LastPresetName.
Imports System.IO
Imports System.Net
Imports System.Text

Public Class ZapierApiSettings
    Public Property Url As String
    Public Property Method As String
    Public Property AuthMode As ZapierAuthMode
    Public Property BearerToken As String
    Public Property ApiKeyHeaderName As String
    Public Property ApiKeyValue As String
    ''' <summary>
    ''' Raw text with one "Name: Value" per line, parsed by ApplyCustomHeaders.
    ''' </summary>
    Public Property CustomHeaders As String
    Public Property BodyJson As String
    Public Property LastPresetName As String
End Class

Public Class ZapierApiResponse
    Public Property StatusCode As Integer
    Public Property ResponseBody As String
    Public Property ResponseHeaders As String
End Class

Public NotInheritable Class ZapierApiClient

    Public Function Send(settings As ZapierApiSettings) As ZapierApiResponse
        If settings Is Nothing Then
            Throw New ArgumentNullException("settings")
        End If
        If String.IsNullOrWhiteSpace(settings.Url) Then
            Throw New InvalidOperationException("Enter the Zapier URL first.")
        End If

        ' A null method becomes POST, and one that is only whitespace also ends as POST. The
        ' result is uppercased so the later body check compares a normalised verb.
        Dim method As String = If(settings.Method, "POST").Trim().ToUpperInvariant()
        If String.IsNullOrWhiteSpace(method) Then
            method = "POST"
        End If

        Dim req As HttpWebRequest = DirectCast(WebRequest.Create(settings.Url), HttpWebRequest)
        req.Method = method
        req.Accept = "application/json"
        req.ContentType = "application/json"
        ' The timeout is in milliseconds, so 60000 is 60 seconds.
        req.Timeout = 60000

        ApplyAuthentication(req, settings)
        ' Custom headers are applied after the defaults, so a Content-Type or Accept line replaces
        ' the JSON values set above.
        ApplyCustomHeaders(req, settings.CustomHeaders)

        ' ContentLength must be set before GetRequestStream, and the stream is written fully
        ' before GetResponse is called.
        If ShouldSendBody(method) Then
            Dim body As String = If(settings.BodyJson, String.Empty)
            If String.IsNullOrWhiteSpace(body) Then
                ' An empty or whitespace body is sent as an empty JSON object so the request
                ' always carries valid JSON.
                body = "{}"
            End If
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
            req.ContentLength = bytes.Length
            Using stream As Stream = req.GetRequestStream()
                stream.Write(bytes, 0, bytes.Length)
            End Using
        End If

        Try
            Using resp As HttpWebResponse = DirectCast(req.GetResponse(), HttpWebResponse)
                Dim respBody As String = ReadResponseBody(resp)
                Return New ZapierApiResponse With {
                    .StatusCode = CInt(resp.StatusCode),
                    .ResponseBody = respBody,
                    .ResponseHeaders = resp.Headers.ToString()
                }
            End Using
        Catch ex As WebException
            ' GetResponse throws for non-success status codes, and the reply is kept in
            ' ex.Response. That reply is read and closed here, and its values are returned.
            ' Timeouts and connection failures have no response and are rethrown.
            Dim errResp As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
            If errResp IsNot Nothing Then
                Dim errBody As String = ReadResponseBody(errResp)
                Dim code As Integer = CInt(errResp.StatusCode)
                Dim headers As String = errResp.Headers.ToString()
                errResp.Close()
                Return New ZapierApiResponse With {
                    .StatusCode = code,
                    .ResponseBody = errBody,
                    .ResponseHeaders = headers
                }
            End If

            Throw
        End Try
    End Function

    Private Shared Sub ApplyAuthentication(req As HttpWebRequest, settings As ZapierApiSettings)
        ' Bearer mode and API-key mode each require their values and throw if they are blank. Any
        ' other mode adds no authentication header.
        If settings.AuthMode = ZapierAuthMode.BearerToken Then
            If String.IsNullOrWhiteSpace(settings.BearerToken) Then
                Throw New InvalidOperationException("Bearer token is required.")
            End If
            req.Headers.Add("Authorization", "Bearer " & settings.BearerToken.Trim())
            Return
        End If

        If settings.AuthMode = ZapierAuthMode.ApiKeyHeader Then
            If String.IsNullOrWhiteSpace(settings.ApiKeyHeaderName) Then
                Throw New InvalidOperationException("API key header name is required.")
            End If
            If String.IsNullOrWhiteSpace(settings.ApiKeyValue) Then
                Throw New InvalidOperationException("API key value is required.")
            End If
            req.Headers.Add(settings.ApiKeyHeaderName.Trim(), settings.ApiKeyValue.Trim())
        End If
    End Sub

    ''' <summary>
    ''' Line endings are normalised so CRLF, CR and LF input all split the same way, and blank lines
    ''' are skipped. Only the first colon separates the name from the value, so "X-Ref: a:b" gives
    ''' the value "a:b". A line with no colon, or with nothing before it, throws.
    ''' </summary>
    Private Shared Sub ApplyCustomHeaders(req As HttpWebRequest, customHeaders As String)
        If String.IsNullOrWhiteSpace(customHeaders) Then
            Return
        End If

        Dim normalized As String = customHeaders.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        Dim lines As String() = normalized.Split(New String() {vbLf}, StringSplitOptions.None)
        For i As Integer = 0 To lines.Length - 1
            Dim line As String = If(lines(i), String.Empty)
            Dim trimmed As String = line.Trim()
            If String.IsNullOrWhiteSpace(trimmed) Then
                Continue For
            End If

            Dim idx As Integer = trimmed.IndexOf(":"c)
            If idx <= 0 Then
                Throw New InvalidOperationException("Invalid header line: " & trimmed)
            End If

            Dim name As String = trimmed.Substring(0, idx).Trim()
            Dim value As String = trimmed.Substring(idx + 1).Trim()

            ' These two headers are set through properties because HttpWebRequest rejects them in
            ' Headers.Add.
            If String.Equals(name, "Content-Type", StringComparison.OrdinalIgnoreCase) Then
                req.ContentType = value
            ElseIf String.Equals(name, "Accept", StringComparison.OrdinalIgnoreCase) Then
                req.Accept = value
            Else
                req.Headers.Add(name, value)
            End If
        Next
    End Sub

    Private Shared Function ReadResponseBody(resp As HttpWebResponse) As String
        If resp Is Nothing Then
            Return String.Empty
        End If

        Using stream As Stream = resp.GetResponseStream()
            If stream Is Nothing Then
                Return String.Empty
            End If

            ' StreamReader defaults to UTF-8 unless the stream begins with a byte-order mark.
            Using reader As New StreamReader(stream)
                Return reader.ReadToEnd()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Only GET and DELETE skip the body. Every other verb, such as PUT, PATCH or HEAD, gets one.
    ''' </summary>
    Private Shared Function ShouldSendBody(method As String) As Boolean
        If String.Equals(method, "GET", StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If
        If String.Equals(method, "DELETE", StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        Return True
    End Function
End Class
