' Request body for a contact, serialized by Newtonsoft.Json with each property written under the
' snake_case key in its attribute. The nested address and custom field entries use
' ConstantContactStreetAddress and ConstantContactCustomFieldValue.
Imports Newtonsoft.Json

Public Class ConstantContactSignupPayload

    <JsonProperty("email_address")>
    Public Property EmailAddress As String

    <JsonProperty("first_name")>
    Public Property FirstName As String

    <JsonProperty("last_name")>
    Public Property LastName As String

    <JsonProperty("job_title")>
    Public Property JobTitle As String

    <JsonProperty("company_name")>
    Public Property CompanyName As String

    <JsonProperty("phone_number")>
    Public Property PhoneNumber As String

    <JsonProperty("street_address")>
    Public Property StreetAddress As ConstantContactStreetAddress

    <JsonProperty("list_memberships")>
    Public Property ListMemberships As List(Of String)

    <JsonProperty("custom_fields")>
    Public Property CustomFields As List(Of ConstantContactCustomFieldValue)

End Class
