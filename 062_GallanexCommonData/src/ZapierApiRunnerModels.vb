' Stores settings for a JSON HTTP request runner as an XML file under the user's local application
' data folder, and sends the configured request. ZapierApiRunnerSettingsStore loads a
' ZapierApiRunnerSettings, returning defaults whose body comes from ZapierApiRunnerPresets when
' the file is missing or unreadable, and saves it back. ZapierApiRunnerClient.Send takes a
' ZapierApiRequestSettings and builds an HttpWebRequest. It applies authentication before custom
' headers and writes a body for every method except GET, HEAD and DELETE. It returns status, body
' and headers as a ZapierApiRunnerResponse, HTTP error statuses included.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports System.Net

''' <summary>
''' XmlSerializer round-trips this class through its public read/write properties and implicit
''' parameterless constructor; an element absent from the file leaves its property as Nothing.
''' </summary>
Public Class ZapierApiRunnerSettings
	Public Property PresetName As String
	Public Property Url As String
	Public Property Method As String
	Public Property AuthModeName As String
	Public Property BearerToken As String
	Public Property ApiKeyHeaderName As String
	Public Property ApiKeyValue As String
	Public Property CustomHeaders As String
	Public Property MessageText As String
	Public Property BodyJson As String
End Class

Public NotInheritable Class ZapierApiRunnerSettingsStore
	''' <summary>
	''' Fixed once in the constructor, so every Load and Save on an instance reads and writes the
	''' same file.
	''' </summary>
	Private ReadOnly _filePath As String

	Public Sub New()
		' The folder is created here so that Save's FileMode.Create does not fail on a missing
		' directory.
		Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Gallanex", "ImpactAIStudio")
		If Not Directory.Exists(folder) Then
			Directory.CreateDirectory(folder)
		End If

		_filePath = Path.Combine(folder, "ZapierApiRunnerSettings.xml")
	End Sub

	''' <summary>
	''' Never throws for a missing, empty or malformed file; each of those yields fresh defaults,
	''' and the next Save overwrites whatever was there.
	''' </summary>
	Public Function Load() As ZapierApiRunnerSettings
		If Not File.Exists(_filePath) Then
			Return CreateDefaultSettings()
		End If

		Try
			Dim serializer As New XmlSerializer(GetType(ZapierApiRunnerSettings))
			Using stream As New FileStream(_filePath, FileMode.Open, FileAccess.Read)
				Dim settings As ZapierApiRunnerSettings = TryCast(serializer.Deserialize(stream), ZapierApiRunnerSettings)
				If settings Is Nothing Then
					Return CreateDefaultSettings()
				End If

				Return settings
			End Using
		Catch
			Return CreateDefaultSettings()
		End Try
	End Function

	Public Sub Save(settings As ZapierApiRunnerSettings)
		If settings Is Nothing Then
			Throw New ArgumentNullException(NameOf(settings))
		End If

		Dim serializer As New XmlSerializer(GetType(ZapierApiRunnerSettings))
		' FileMode.Create truncates an existing file before the new XML is written.
		Using stream As New FileStream(_filePath, FileMode.Create, FileAccess.Write)
			serializer.Serialize(stream, settings)
		End Using
	End Sub

	''' <summary>
	''' AuthModeName "None" matches neither branch in ApplyAuthentication, so a default request
	''' carries no auth header.
	''' </summary>
	Private Shared Function CreateDefaultSettings() As ZapierApiRunnerSettings
		Dim settings As New ZapierApiRunnerSettings()
		settings.PresetName = "Custom"
		settings.Url = String.Empty
		settings.Method = "POST"
		settings.AuthModeName = "None"
		settings.BearerToken = String.Empty
		settings.ApiKeyHeaderName = String.Empty
		settings.ApiKeyValue = String.Empty
		settings.CustomHeaders = String.Empty
		settings.MessageText = String.Empty
		settings.BodyJson = ZapierApiRunnerPresets.GetContactBodyTemplate()
		Return settings
	End Function
End Class

Public NotInheritable Class ZapierApiRunnerPresets
	''' <summary>
	''' Braced tokens such as {FullName} are returned as literal text because this method
	''' substitutes nothing. The last field has no trailing comma, which keeps the JSON valid.
	''' </summary>
	Public Shared Function GetContactBodyTemplate() As String
		Dim builder As New StringBuilder()
		builder.AppendLine("{")
		builder.AppendLine("  ""source"": ""Impact AI Studio"",")
		builder.AppendLine("  ""contact_id"": ""{ContactID}"",")
		builder.AppendLine("  ""full_name"": ""{FullName}"",")
		builder.AppendLine("  ""email"": ""{E-Mail}"",")
		builder.AppendLine("  ""first_name"": ""{First Name}"",")
		builder.AppendLine("  ""last_name"": ""{Last Name}"",")
		builder.AppendLine("  ""company"": ""{Company}"",")
		builder.AppendLine("  ""business_phone"": ""{Business Phone}"",")
		builder.AppendLine("  ""mobile_phone"": ""{Mobile Phone}"",")
		builder.AppendLine("  ""address_1"": ""{Address 1}"",")
		builder.AppendLine("  ""city"": ""{City}"",")
		builder.AppendLine("  ""state"": ""{State}"",")
		builder.AppendLine("  ""zip_code"": ""{ZIP Code}"",")
		builder.AppendLine("  ""message"": ""{Message}"",")
		builder.AppendLine("  ""pushed_at_utc"": ""{UtcNow}""")
		builder.AppendLine("}")
		Return builder.ToString()
	End Function

	Public Shared Function GetGuessZapBodyTemplate() As String
		Dim builder As New StringBuilder()
		builder.AppendLine("{")
		builder.AppendLine("  ""description"": ""When I update an ACT contact, send the contact details to another app."",")
		builder.AppendLine("  ""source"": ""Impact AI Studio""")
		builder.AppendLine("}")
		Return builder.ToString()
	End Function
End Class

''' <summary>
''' Holds the runner settings without PresetName and MessageText; Send reads only these fields.
''' </summary>
Public Class ZapierApiRequestSettings
	Public Property Url As String
	Public Property Method As String
	Public Property AuthModeName As String
	Public Property BearerToken As String
	Public Property ApiKeyHeaderName As String
	Public Property ApiKeyValue As String
	Public Property CustomHeaders As String
	Public Property BodyJson As String
End Class

Public Class ZapierApiRunnerResponse
	Public Property StatusCode As Integer
	Public Property ResponseBody As String
	''' <summary>
	''' Holds the text of WebHeaderCollection.ToString, one "Name: value" line per header.
	''' </summary>
	Public Property ResponseHeaders As String
End Class

Public NotInheritable Class ZapierApiRunnerClient
	Public Function Send(settings As ZapierApiRequestSettings) As ZapierApiRunnerResponse
		If settings Is Nothing Then
			Throw New ArgumentNullException(NameOf(settings))
		End If

		' A null or blank method falls back to POST, and other values are normalized, so " patch "
		' becomes "PATCH".
		Dim methodName As String = (If(settings.Method, "POST")).Trim().ToUpperInvariant()
		If String.IsNullOrWhiteSpace(methodName) Then
			methodName = "POST"
		End If

		' A URL with a non-HTTP scheme produces a different WebRequest type, and the DirectCast
		' then throws InvalidCastException.
		Dim req As HttpWebRequest = DirectCast(WebRequest.Create(settings.Url), HttpWebRequest)
		req.Method = methodName
		req.Accept = "application/json"
		req.ContentType = "application/json"
		' Sixty seconds, covering both GetRequestStream and GetResponse.
		req.Timeout = 60000

		' Custom headers are applied afterwards. A custom line naming a header already added is
		' appended to it by Headers.Add rather than replacing it.
		ApplyAuthentication(req, settings)
		ApplyCustomHeaders(req, settings.CustomHeaders)

		If ShouldSendBody(methodName) Then
			Dim body As String = If(settings.BodyJson, String.Empty)
			' An empty body becomes "{}" so the declared JSON content type still receives
			' parseable JSON.
			If String.IsNullOrWhiteSpace(body) Then
				body = "{}"
			End If

			Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
			' ContentLength must be set before GetRequestStream and counts UTF-8 bytes, not
			' characters, so "é" counts as 2.
			req.ContentLength = bytes.Length
			Using reqStream As Stream = req.GetRequestStream()
				reqStream.Write(bytes, 0, bytes.Length)
			End Using
		End If

		' GetResponse throws WebException for 4xx and 5xx statuses; the Catch turns those into an
		' ordinary result.
		Try
			Using resp As HttpWebResponse = DirectCast(req.GetResponse(), HttpWebResponse)
				Dim result As New ZapierApiRunnerResponse()
				result.StatusCode = CInt(resp.StatusCode)
				result.ResponseBody = ReadResponseBody(resp)
				result.ResponseHeaders = resp.Headers.ToString()
				Return result
			End Using
		Catch webEx As WebException
			' Response is Nothing for failures with no HTTP reply, such as timeouts or name
			' resolution errors, and those are rethrown.
			Dim errResp As HttpWebResponse = TryCast(webEx.Response, HttpWebResponse)
			If errResp IsNot Nothing Then
				Dim errResult As New ZapierApiRunnerResponse()
				errResult.StatusCode = CInt(errResp.StatusCode)
				errResult.ResponseBody = ReadResponseBody(errResp)
				errResult.ResponseHeaders = errResp.Headers.ToString()
				' Closed explicitly because, unlike the success path, this response is not in a
				' Using block.
				errResp.Close()
				Return errResult
			End If

			Throw
		End Try
	End Function

	Private Shared Sub ApplyAuthentication(req As HttpWebRequest, settings As ZapierApiRequestSettings)
		' Matching ignores case. Trim is called on the token, so BearerToken must not be Nothing
		' in this mode, and likewise both API key fields in the next.
		If String.Equals(settings.AuthModeName, "Bearer Token", StringComparison.OrdinalIgnoreCase) Then
			req.Headers.Add("Authorization", "Bearer " & settings.BearerToken.Trim())
		ElseIf String.Equals(settings.AuthModeName, "API Key Header", StringComparison.OrdinalIgnoreCase) Then
			req.Headers.Add(settings.ApiKeyHeaderName.Trim(), settings.ApiKeyValue.Trim())
		End If
	End Sub

	Private Shared Sub ApplyCustomHeaders(req As HttpWebRequest, customHeaders As String)
		If String.IsNullOrWhiteSpace(customHeaders) Then
			Return
		End If

		' CRLF and lone CR are both normalized to LF, so "A: 1\r\nB: 2" splits into two lines
		' whatever the line endings.
		Dim normalized As String = customHeaders.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
		Dim lines As String() = normalized.Split(New Char() {ControlChars.Lf})
		For Each line As String In lines
			Dim cleanLine As String = (If(line, String.Empty)).Trim()
			If String.IsNullOrWhiteSpace(cleanLine) Then
				Continue For
			End If

			Dim idx As Integer = cleanLine.IndexOf(":"c)
			If idx <= 0 Then
				Throw New InvalidOperationException("Invalid header line: " & cleanLine)
			End If

			Dim headerName As String = cleanLine.Substring(0, idx).Trim()
			Dim headerValue As String = cleanLine.Substring(idx + 1).Trim()

			' HttpWebRequest treats Content-Type and Accept as restricted, so Headers.Add would
			' throw. They are set through properties, overriding the JSON defaults from Send.
			If String.Equals(headerName, "Content-Type", StringComparison.OrdinalIgnoreCase) Then
				req.ContentType = headerValue
			ElseIf String.Equals(headerName, "Accept", StringComparison.OrdinalIgnoreCase) Then
				req.Accept = headerValue
			Else
				req.Headers.Add(headerName, headerValue)
			End If
		Next
	End Sub

	Private Shared Function ReadResponseBody(resp As HttpWebResponse) As String
		If resp Is Nothing Then
			Return String.Empty
		End If

		Using respStream As Stream = resp.GetResponseStream()
			If respStream Is Nothing Then
				Return String.Empty
			End If

			' StreamReader decodes as UTF-8, with byte-order-mark detection, regardless of any
			' charset in the response's Content-Type.
			Using reader As New StreamReader(respStream)
				Return reader.ReadToEnd()
			End Using
		End Using
	End Function

	''' <summary>
	''' Only GET, HEAD and DELETE skip the body. Every other method writes one.
	''' </summary>
	Private Shared Function ShouldSendBody(method As String) As Boolean
		If String.Equals(method, "GET", StringComparison.OrdinalIgnoreCase) Then
			Return False
		End If

		If String.Equals(method, "DELETE", StringComparison.OrdinalIgnoreCase) Then
			Return False
		End If

		If String.Equals(method, "HEAD", StringComparison.OrdinalIgnoreCase) Then
			Return False
		End If

		Return True
	End Function
End Class
