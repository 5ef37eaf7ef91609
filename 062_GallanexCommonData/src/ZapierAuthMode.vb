''' <summary>
''' How ZapierApiClient authenticates a request: the choices of the runner's "Auth mode" list.
''' </summary>
Public Enum ZapierAuthMode
    None
    BearerToken
    ApiKeyHeader
    CustomHeadersOnly
End Enum
