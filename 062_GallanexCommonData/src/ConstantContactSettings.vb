''' <summary>
''' Connection settings that ConstantContactSettingsStore writes to XML, with endpoint and redirect
''' defaults filled in on a new instance. Tokens are kept only in DPAPI-protected Base64 form; the
''' plain AccessToken and RefreshToken properties encrypt on set and decrypt on every get through
''' Crypto.
''' </summary>
Public Class ConstantContactSettings

    Public Property ClientId As String

    ' The service's addresses; a run on this machine points them at its local stand-in.
    Public Property ApiBase As String = "https://api.cc.email/v3"

    Public Property AuthorizeEndpoint As String = "https://authz.constantcontact.com/oauth2/default/v1/authorize"

    Public Property TokenEndpoint As String = "https://authz.constantcontact.com/oauth2/default/v1/token"

    Public Property RedirectUri As String =
        "http://127.0.0.1:61873/"

    Public Property DefaultListId As String

    Public Property DefaultListName As String

    Public Property RequireConsentField As Boolean = True

    Public Property ConsentFieldName As String =
        "MARKETING_OPT_IN"

    Public Property AccessTokenExpiresUtc As DateTime

    Public Property ProtectedAccessToken As String

    Public Property ProtectedRefreshToken As String

    ''' <summary>
    ''' XmlIgnore keeps the plaintext out of the file, so only ProtectedAccessToken is serialized.
    ''' Setting Nothing or "" stores "", and a value that cannot be decrypted reads back as "".
    ''' </summary>
    <Xml.Serialization.XmlIgnore>
    Public Property AccessToken() As String

        Get
            Return Crypto.Unprotect(ProtectedAccessToken)
        End Get

        Set(value As String)
            ProtectedAccessToken = Crypto.Protect(value)
        End Set

    End Property

    ''' <summary>
    ''' Same arrangement as AccessToken; RefreshPkceToken treats the resulting empty string as a
    ''' missing token.
    ''' </summary>
    <Xml.Serialization.XmlIgnore>
    Public Property RefreshToken() As String

        Get
            Return Crypto.Unprotect(ProtectedRefreshToken)
        End Get

        Set(value As String)
            ProtectedRefreshToken = Crypto.Protect(value)
        End Set

    End Property

End Class
