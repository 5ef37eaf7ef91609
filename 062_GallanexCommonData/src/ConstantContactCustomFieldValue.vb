' One custom field entry for the contact JSON, pairing a field ID with its text value.
Imports Newtonsoft.Json

Public Class ConstantContactCustomFieldValue

    <JsonProperty("custom_field_id")>
    Public Property CustomFieldId As String

    <JsonProperty("value")>
    Public Property Value As String

End Class
