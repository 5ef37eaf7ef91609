' Street address nested inside ConstantContactSignupPayload; each property maps to the lowercase
' JSON key in its attribute, with PostalCode written as postal_code.
Imports Newtonsoft.Json

Public Class ConstantContactStreetAddress

    <JsonProperty("kind")>
    Public Property Kind As String

    <JsonProperty("street")>
    Public Property Street As String

    <JsonProperty("city")>
    Public Property City As String

    <JsonProperty("state")>
    Public Property State As String

    <JsonProperty("postal_code")>
    Public Property PostalCode As String

    <JsonProperty("country")>
    Public Property Country As String

End Class
