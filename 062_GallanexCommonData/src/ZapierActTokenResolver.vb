''' <summary>
''' Fills a text template with message, timestamp and Act contact values. Each {Token} is replaced
''' in a fixed order, and values can be escaped so they sit safely inside a JSON string literal.
''' Contact fields are read by name first; if that read throws, a list of alternative field names
''' built from the name is tried in turn. Display name and ID each have their own fallback chain,
''' which goes through the same field reader. Any failure to read a field yields an empty string
''' rather than an exception.
''' </summary>
Public NotInheritable Class ZapierActTokenResolver

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Message and timestamps are substituted before contact tokens, so any token text inside those
    ''' values is also expanded by the later steps. Matching uses String.Replace, which is ordinal
    ''' and case-sensitive, so "{city}" is left as it is.
    ''' </summary>
    Public Shared Function ReplaceTokens(templateText As String, contact As Act.Framework.Contacts.Contact, messageText As String, escapeForJson As Boolean) As String
        Dim output As String = If(templateText, String.Empty)

        output = ReplaceOne(output, "{Message}", messageText, escapeForJson)
        ' The "o" format is the round-trip ISO 8601 form; {Now} carries the local offset and
        ' {UtcNow} ends in Z.
        output = ReplaceOne(output, "{Now}", DateTime.Now.ToString("o"), escapeForJson)
        output = ReplaceOne(output, "{UtcNow}", DateTime.UtcNow.ToString("o"), escapeForJson)

        ' With no contact, every contact token stays in the output as literal text.
        If contact Is Nothing Then
            Return output
        End If

        output = ReplaceOne(output, "{ContactID}", GetContactId(contact), escapeForJson)
        output = ReplaceOne(output, "{FullName}", GetContactDisplayName(contact), escapeForJson)
        output = ReplaceOne(output, "{Contact}", GetContactDisplayName(contact), escapeForJson)

        output = ReplaceFieldToken(output, contact, "E-Mail", escapeForJson)
        ' Both spellings reach the same candidate list, because the normalised form of each falls
        ' in the email case.
        output = ReplaceFieldToken(output, contact, "Email", escapeForJson)
        output = ReplaceFieldToken(output, contact, "First Name", escapeForJson)
        output = ReplaceFieldToken(output, contact, "Last Name", escapeForJson)
        output = ReplaceFieldToken(output, contact, "Company", escapeForJson)
        output = ReplaceFieldToken(output, contact, "Business Phone", escapeForJson)
        output = ReplaceFieldToken(output, contact, "Mobile Phone", escapeForJson)
        output = ReplaceFieldToken(output, contact, "Address 1", escapeForJson)
        output = ReplaceFieldToken(output, contact, "City", escapeForJson)
        output = ReplaceFieldToken(output, contact, "State", escapeForJson)
        output = ReplaceFieldToken(output, contact, "ZIP Code", escapeForJson)

        Return output
    End Function

    Private Shared Function ReplaceFieldToken(text As String, contact As Act.Framework.Contacts.Contact, fieldName As String, escapeForJson As Boolean) As String
        Dim value As String = ReadContactField(contact, fieldName)
        Return ReplaceOne(text, "{" & fieldName & "}", value, escapeForJson)
    End Function

    ''' <summary>
    ''' A null value becomes empty, and escaping runs once per token even when the token is absent
    ''' from the text.
    ''' </summary>
    Private Shared Function ReplaceOne(text As String, token As String, value As String, escapeForJson As Boolean) As String
        If text Is Nothing Then
            Return String.Empty
        End If

        If value Is Nothing Then
            value = String.Empty
        End If

        If escapeForJson Then
            value = EscapeJsonValue(value)
        End If

        Return text.Replace(token, value)
    End Function

    ''' <summary>
    ''' Only an exception from the direct read falls through to the candidate list; a direct read
    ''' that returns Nothing gives an empty string at once. Inside the loop, a Nothing result moves
    ''' on to the next candidate.
    ''' </summary>
    Private Shared Function ReadContactField(contact As Act.Framework.Contacts.Contact, fieldName As String) As String
        If contact Is Nothing Then
            Return String.Empty
        End If

        If String.IsNullOrWhiteSpace(fieldName) Then
            Return String.Empty
        End If

        Try
            Dim value As Object = contact.Fields(fieldName, True)
            If value Is Nothing Then
                Return String.Empty
            End If
            Return value.ToString()
        Catch
        End Try

        Dim candidates As List(Of String) = BuildFieldCandidates(fieldName)
        For Each candidate As String In candidates
            Try
                Dim value As Object = contact.Fields(candidate, True)
                If value IsNot Nothing Then
                    Return value.ToString()
                End If
            Catch
            End Try
        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' Spaces, hyphens and underscores are removed and the name is lowercased to choose alias
    ''' names. For example, "ZIP Code" becomes "zipcode", giving TBL_CONTACT.BUSINESS_ZIP,
    ''' TBL_CONTACT.ZIP_CODE, BUSINESS_ZIP, ZIP_CODE, then "ZIP Code" and TBL_CONTACT.ZIP_CODE
    ''' again.
    ''' </summary>
    Private Shared Function BuildFieldCandidates(fieldName As String) As List(Of String)
        Dim candidates As New List(Of String)()
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return candidates
        End If

        Dim normalized As String = fieldName.Trim().ToLowerInvariant().Replace(" ", "").Replace("-", "").Replace("_", "")
        Select Case normalized
            Case "email", "emailaddress", "emailmail", "businessemail", "businessmail"
                candidates.Add("TBL_CONTACT.BUSINESS_EMAIL")
                candidates.Add("BUSINESS_EMAIL")
            Case "firstname"
                candidates.Add("TBL_CONTACT.FIRSTNAME")
                candidates.Add("FIRSTNAME")
            Case "lastname"
                candidates.Add("TBL_CONTACT.LASTNAME")
                candidates.Add("LASTNAME")
            Case "company", "companyname"
                candidates.Add("TBL_CONTACT.COMPANYNAME")
                candidates.Add("COMPANYNAME")
            Case "businessphone", "phone"
                candidates.Add("TBL_CONTACT.BUSINESS_PHONE")
                candidates.Add("BUSINESS_PHONE")
            Case "mobilephone", "mobile", "cellphone", "cell"
                candidates.Add("TBL_CONTACT.MOBILE_PHONE")
                candidates.Add("MOBILE_PHONE")
            Case "address1", "businessaddress1"
                candidates.Add("TBL_CONTACT.BUSINESS_ADDRESS1")
                candidates.Add("TBL_CONTACT.ADDRESS_1")
                candidates.Add("BUSINESS_ADDRESS1")
                candidates.Add("ADDRESS_1")
            Case "city", "businesscity"
                candidates.Add("TBL_CONTACT.BUSINESS_CITY")
                candidates.Add("TBL_CONTACT.CITY")
                candidates.Add("BUSINESS_CITY")
                candidates.Add("CITY")
            Case "state", "businessstate"
                candidates.Add("TBL_CONTACT.BUSINESS_STATE")
                candidates.Add("TBL_CONTACT.STATE")
                candidates.Add("BUSINESS_STATE")
                candidates.Add("STATE")
            Case "zipcode", "zip", "postalcode"
                candidates.Add("TBL_CONTACT.BUSINESS_ZIP")
                candidates.Add("TBL_CONTACT.ZIP_CODE")
                candidates.Add("BUSINESS_ZIP")
                candidates.Add("ZIP_CODE")
            Case "fullname", "contact"
                candidates.Add("TBL_CONTACT.FULLNAME")
                candidates.Add("FULLNAME")
                candidates.Add("CONTACT")
            Case "contactid", "id"
                candidates.Add("TBL_CONTACT.CONTACTID")
                candidates.Add("CONTACTID")
                candidates.Add("ID")
        End Select

        ' These two are added for every name, including names that match no case, so an unknown
        ' field name still gets its raw form and a TBL_CONTACT. upper-snake form.
        candidates.Add(fieldName)
        candidates.Add("TBL_CONTACT." & fieldName.Trim().ToUpperInvariant().Replace(" ", "_"))
        Return candidates
    End Function

    ''' <summary>
    ''' This never returns empty for a non-null contact. It tries the FullName property (errors are
    ''' ignored), then the "Full Name" and "Contact" fields, and finally the fixed placeholder.
    ''' </summary>
    Public Shared Function GetContactDisplayName(contact As Act.Framework.Contacts.Contact) As String
        If contact Is Nothing Then
            Return String.Empty
        End If

        Try
            If Not String.IsNullOrWhiteSpace(contact.FullName) Then
                Return contact.FullName
            End If
        Catch
        End Try

        Dim v As String = ReadContactField(contact, "Full Name")
        If Not String.IsNullOrWhiteSpace(v) Then
            Return v
        End If

        v = ReadContactField(contact, "Contact")
        If Not String.IsNullOrWhiteSpace(v) Then
            Return v
        End If

        Return "(unknown contact)"
    End Function

    ''' <summary>
    ''' Guid.Empty is treated as "no ID", which sends the lookup to the field reads. "CONTACTID"
    ''' normalises to "contactid", so its candidate list already covers the TBL_CONTACT form as
    ''' well.
    ''' </summary>
    Public Shared Function GetContactId(contact As Act.Framework.Contacts.Contact) As String
        If contact Is Nothing Then
            Return String.Empty
        End If

        Try
            If contact.ID <> Guid.Empty Then
                Return contact.ID.ToString()
            End If
        Catch
        End Try

        Dim value As String = ReadContactField(contact, "CONTACTID")
        If Not String.IsNullOrWhiteSpace(value) Then
            Return value
        End If

        value = ReadContactField(contact, "TBL_CONTACT.CONTACTID")
        If Not String.IsNullOrWhiteSpace(value) Then
            Return value
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Backslashes are doubled first so that the backslashes added by the later replacements are
    ''' not doubled again. For example, a"b\c becomes a\"b\\c, and a CR LF pair becomes \r\n.
    ''' </summary>
    Public Shared Function EscapeJsonValue(value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If

        Dim backslash As String = "\"c.ToString()
        Dim dblquote As String = """"c.ToString()

        value = value.Replace(backslash, backslash & backslash)
        value = value.Replace(dblquote, backslash & dblquote)
        value = value.Replace(vbCr, backslash & "r")
        value = value.Replace(vbLf, backslash & "n")
        value = value.Replace(vbTab, backslash & "t")

        Return value
    End Function
End Class
