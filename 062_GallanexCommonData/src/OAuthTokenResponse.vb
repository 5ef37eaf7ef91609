' Parses a token endpoint reply into access token, refresh token and lifetime in seconds;
' JObject.Parse throws on text that is not a JSON object.
Imports Newtonsoft.Json.Linq

Public Class OAuthTokenResponse

    Public Property AccessToken As String

    Public Property RefreshToken As String

    Public Property ExpiresInSeconds As Integer

    Public Shared Function FromJson(json As String) As OAuthTokenResponse

        Dim obj As JObject = JObject.Parse(json)

        ' Used only when expires_in is absent: 28800 seconds is 8 hours. If the key is present but
        ' not an integer, TryParse sets the value to 0 instead.
        Dim expiresIn As Integer = 28800

        If obj("expires_in") IsNot Nothing Then
            Integer.TryParse(
                obj("expires_in").ToString(),
                expiresIn)
        End If

        ' A missing token key yields Nothing, which Convert.ToString turns into an empty string.
        Return New OAuthTokenResponse With {
            .AccessToken =
                Convert.ToString(obj("access_token")),
            .RefreshToken =
                Convert.ToString(obj("refresh_token")),
            .ExpiresInSeconds =
                expiresIn
        }

    End Function

End Class
