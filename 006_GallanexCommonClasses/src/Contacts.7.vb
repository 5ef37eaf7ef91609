' Finds contacts in the host framework and turns their field values into text, either as display
' text for document merging or as literal tokens for a math formula, and lists contact fields as
' merge-field entries. Lookups scan the contact users, fetch by ID, or run a one-criterion lookup
' and take its first match. Both value readers resolve a field name to a descriptor through
' GetContactFieldDescriptorByANY, then branch on the descriptor's field type to read and format
' one contact's value. The ID, criteria and email lookups log failures and return Nothing, the
' user scan rethrows, and the value readers turn any failure into a field-not-found exception.
Imports Gallanex.Common.Utilities

Partial Public Class Contacts

#Region " Public Component"

       ''' <summary>
       ''' Linear scan over every contact user returned by the framework, returning the first whose
       ''' ID equals the given GUID, or Nothing when none match. Unlike the other lookups here,
       ''' errors are not logged but passed on to the caller.
       ''' </summary>
       Public Shared Function GetContactUserbyID(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactUserID As Guid) As Act.Framework.Contacts.Contact
           Try
               For Each cContact As Act.Framework.Contacts.Contact In HostFramework.Contacts.GetContactsUsers(Nothing)
                   If cContact.ID = cContactUserID Then Return cContact
               Next
               Return Nothing
           Catch ex As Exception
               Throw ex
           End Try
       End Function

       ''' <summary>
       ''' Builds a single criterion on TableName.ColumnName with the given operator and value, runs
       ''' it as a contact lookup and returns the first contact found. An empty-string value returns
       ''' Nothing without querying.
       ''' </summary>
       Public Shared Function GetContactbyCriteria(ByVal HostFramework As Act.Framework.ActFramework, ByVal TableName As String, ByVal ColumnName As String, ByVal oOperator1 As Act.Framework.Lookups.OperatorEnum, ByVal LookupValue As Object) As Act.Framework.Contacts.Contact
           Try
               If LookupValue = String.Empty Then Return Nothing
               Dim oCrit1 As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(TableName, ColumnName, True)
               Dim rCriteria() As Act.Framework.Lookups.Criteria = {New Act.Framework.Lookups.Criteria(Nothing, 0, 0, oCrit1, oOperator1, LookupValue)}
               Dim lookup1 As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(rCriteria, True, True)
               Dim List1 As Act.Framework.Contacts.ContactList = lookup1.GetContacts(Nothing)
               ' No matches and a logged exception both end in Nothing, so callers cannot tell
               ' "not found" from "lookup failed".
               If List1.Count = 0 Then Return Nothing
               Return List1(0)
           Catch ex As Exception

               LogError.Write(ex, "GetContactbyCriteria")

           End Try
           Return Nothing
       End Function

       ''' <summary>
       ''' Fetches contacts by a one-element ID array and returns the first, or Nothing when the ID
       ''' is unknown or the call throws (the error is logged first).
       ''' </summary>
       Public Shared Function GetContactByGuid(ByVal HostFramework As Act.Framework.ActFramework,
                                               ByVal Guid As Guid) As Act.Framework.Contacts.Contact
           Try

               Dim List As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, {Guid})
               If List.Count > 0 Then
                   Return List(0)
               Else
                   Return Nothing
               End If

           Catch ex As Exception

               LogError.Write(ex, "GetContactByGuid")

           End Try

           Return Nothing
       End Function

       ''' <summary>
       ''' Finds a contact whose business email field equals the given address exactly, using the
       ''' same criteria-lookup path as GetContactbyCriteria but with the descriptor-based criteria
       ''' column.
       ''' </summary>
       Public Shared Function GetContactByEmail(ByVal HostFramework As Act.Framework.ActFramework,
                                                ByVal email As String) As Act.Framework.Contacts.Contact
           Try
               ' An empty address is rejected up front, so it never matches contacts that have no
               ' email.
               If email = "" Then Return Nothing
               Dim oFieldDescriptor1 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)

               Dim List1 As Act.Framework.Contacts.ContactList = Nothing
               Dim Crit1 As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(oFieldDescriptor1)
               Dim oCriteria() As Act.Framework.Lookups.Criteria = { _
                New Act.Framework.Lookups.Criteria(Nothing, 1, 1, Crit1, Act.Framework.Lookups.OperatorEnum.dboEq, email)}

               Dim lookup1 As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(oCriteria, True, True)
               List1 = lookup1.GetContacts(Nothing)
               ' When several contacts share the address, the first one in the lookup's order is
               ' returned, exactly as for a single match.
               Select Case List1.Count
                   Case 0
                       Return Nothing
                   Case 1
                       Return List1(0)
                   Case Else
                       Return List1(0)
               End Select

           Catch ex As Exception

               LogError.Write(ex, "GetContactByEmail")

           End Try

           Return Nothing

       End Function

#End Region

#Region " Contact Utility Procedures"

       ''' <summary>
       ''' True only when the field name resolves to a descriptor whose field type equals
       ''' FieldDataType. An unknown field or any error gives False; errors are logged first.
       ''' </summary>
       Public Shared Function isFieldDataTyped(ByVal FieldName As String, _
                                               ByVal HostFramework As Act.Framework.ActFramework, _
                                               ByVal FieldDataType As Act.Framework.Database.FieldDataType) As Boolean
           Try
               Dim ifd As Act.Framework.Contacts.ContactFieldDescriptor = GetContactFieldDescriptorByANY(FieldName, HostFramework)
               If ifd Is Nothing Then Return False
               Return ifd.ACTFieldType = FieldDataType

           Catch ex As Exception
               LogError.Write(ex, "Contact:isPhoneField")
           End Try
           Return False
       End Function
#End Region


#Region " Merge Field methods"

       ''' <summary>
       ''' Reads one field of a contact and formats it as display text for merging. Dates, times and
       ''' numbers are formatted, empty values mostly become "", and sEmptyReturnStringValue is used
       ''' only when no branch set a result. Preferences is late-bound: it needs GetValue and
       ''' SetValue methods taking string keys.
       ''' </summary>
       Public Shared Function GetTableValue(ByVal HostFramework As Act.Framework.ActFramework, _
                                             ByVal FieldName As String, _
                                             ByVal cContact As Act.Framework.Contacts.Contact, _
                                             ByVal sEmptyReturnStringValue As String, _
                                             ByVal Preferences As Object) As Object

           Try
               Dim oResult As Object = Nothing
               Dim afd As Act.Framework.Contacts.ContactFieldDescriptor
               Try
                   ' "[ACTFIELD]" is ten characters, so Substring(10) drops it, e.g.
                   ' "[ACTFIELD]TBL_CONTACT.COMPANY" becomes "TBL_CONTACT.COMPANY".
                   If FieldName.IndexOf("[ACTFIELD]") <> -1 Then FieldName = FieldName.Substring(10)

                   ' Opportunity contact and company names are redirected to the matching contact
                   ' fields, so merge templates built for opportunities still resolve against a
                   ' contact.
                   If FieldName = "TBL_OPPORTUNITY.CONTACT" Then
                       afd = GetContactFieldDescriptorByANY("CONTACT", HostFramework)
                   ElseIf FieldName = "TBL_OPPORTUNITY.COMPANY" Then
                       afd = GetContactFieldDescriptorByANY("COMPANY", HostFramework)
                   Else
                       afd = GetContactFieldDescriptorByANY(FieldName, HostFramework)
                   End If

               Catch ex As Exception
                   ' A lookup error and a Nothing descriptor are both reported as the same
                   ' field-not-found exception.
                   Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
               End Try

               If afd Is Nothing Then
                   Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
               End If

               Dim sValue As String = Nothing
               Dim DateValue As Date = Nothing
               Dim iTemp As Integer = 0
               Dim dTemp As Decimal = 0
               Dim lValue As Boolean = False
               Dim qValue As Object = Nothing

               ' Each branch converts GetValue's Object result to a typed local through late-bound
               ' conversion; a value of an incompatible type throws and is reported by the outer
               ' handler as field not found.
               Select Case afd.ACTFieldType
                   Case Act.Framework.Database.FieldDataType.AnnualEvent
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           oResult = ""
                       Else
                           ' When no format preference is stored, the "{0:d}" short-date default
                           ' is written back to Preferences so later calls find a stored value.
                           Dim sTemp As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                           If sTemp = String.Empty Then
                               Preferences.SetValue("FieldDataType.Date", "{0:d}")
                               sTemp = "{0:d}"
                           End If

                           oResult = String.Format(sTemp, DateValue)
                       End If

                   Case Act.Framework.Database.FieldDataType.Date
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           oResult = ""
                       Else
                           Dim sTemp As String = Preferences.GetValue("FieldDataType.Date")
                           If sTemp = String.Empty Then
                               Preferences.SetValue("FieldDataType.Date", "{0:d}")
                               sTemp = "{0:d}"
                           End If
                           ' The stored preference is a composite format string with one
                           ' placeholder, e.g. "{0:d}" gives the current culture's short date.
                           oResult = String.Format(sTemp, DateValue)
                       End If

                   Case Act.Framework.Database.FieldDataType.DateTime
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           oResult = ""
                       Else
                           Dim sTemp As String = Preferences.GetValue("FieldDataType.DateTime")
                           If sTemp = String.Empty Then
                               Preferences.SetValue("FieldDataType.Date", "{0:d}")
                               sTemp = "{0:d}"
                           End If
                           oResult = String.Format(sTemp, DateValue)
                       End If

                   Case Act.Framework.Database.FieldDataType.Time
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           oResult = ""
                       Else
                           Dim sTemp As String = Preferences.GetValue("FieldDataType.Time")
                           If sTemp = String.Empty Then
                               ' Time fields default to "{0:t}", the current culture's short time,
                               ' and store that default under their own key.
                               Preferences.SetValue("FieldDataType.Time", "{0:t}")
                               sTemp = "{0:t}"
                           End If
                           oResult = String.Format(sTemp, DateValue)
                       End If

                   Case Act.Framework.Database.FieldDataType.Address, _
                   Act.Framework.Database.FieldDataType.EmailAddress, _
                   Act.Framework.Database.FieldDataType.File, _
                   Act.Framework.Database.FieldDataType.HyperLink
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           sValue = ""
                       Else
                           oResult = sValue
                       End If
                   Case Act.Framework.Database.FieldDataType.Identity
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           oResult = ""
                       Else
                           oResult = sValue
                       End If

                   Case Act.Framework.Database.FieldDataType.HTML
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           oResult = ""
                       Else
                           oResult = RTF.ConvertRTFtoTXT(sValue, Nothing)
                       End If

                   Case Act.Framework.Database.FieldDataType.Integer
                       iTemp = afd.GetValue(cContact)
                       ' An Integer cannot hold Nothing, so Nothing here compares as 0; an unset
                       ' field and a stored zero both print as "".
                       If iTemp = Nothing OrElse iTemp = 0 Then
                           oResult = ""
                       Else
                           oResult = iTemp.ToString
                       End If

                   Case Act.Framework.Database.FieldDataType.Money
                       dTemp = afd.GetValue(cContact)
                       If dTemp = Nothing OrElse dTemp = 0 Then
                           oResult = ""
                       Else
                           ' The "c" specifier formats as currency in the current culture, e.g.
                           ' 1234.5 in an en-US culture becomes "$1,234.50".
                           oResult = dTemp.ToString("c")
                       End If

                   Case Act.Framework.Database.FieldDataType.Float
                       dTemp = afd.GetValue(cContact)
                       If dTemp = Nothing OrElse dTemp = 0 Then
                           oResult = ""
                       Else
                           oResult = dTemp.ToString
                       End If

                   Case Act.Framework.Database.FieldDataType.Numeric
                       iTemp = afd.GetValue(cContact)
                       If iTemp = Nothing OrElse iTemp = 0 Then
                           oResult = ""
                       Else
                           ' "d" prints the integer without group separators, e.g. 1500 stays
                           ' "1500".
                           oResult = iTemp.ToString("d")
                       End If

                   Case Act.Framework.Database.FieldDataType.OLE
                       ' OLE values are returned as the raw object, not text; a missing value
                       ' leaves the result Nothing so the empty-return value below applies.
                       qValue = afd.GetValue(cContact)
                       If qValue Is Nothing Then
                           oResult = Nothing
                       Else
                           oResult = qValue
                       End If

                   Case Act.Framework.Database.FieldDataType.Text, _
                   Act.Framework.Database.FieldDataType.HTML, _
                   Act.Framework.Database.FieldDataType.PhoneNumber, _
                   Act.Framework.Database.FieldDataType.SocialSecurityNumber
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           oResult = ""
                       Else
                           oResult = sValue
                       End If

                   Case Act.Framework.Database.FieldDataType.YesNo
                       lValue = afd.GetValue(cContact)

                       ' Booleans always come back as "False" or "True", never as "".
                       If lValue = False Then
                           oResult = "False"
                       Else
                           oResult = lValue.ToString
                       End If

               End Select

               ' Only branches that left oResult as Nothing reach this fallback; branches that set
               ' "" keep the empty string.
               If oResult Is Nothing Then oResult = sEmptyReturnStringValue

               Return oResult

           Catch ex As Exception

               ' Every failure, including formatting and preference errors, reaches callers as a
               ' field-not-found exception for the requested name.
               Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")

           End Try
       End Function

       ''' <summary>
       ''' Turns a contact's field value into a token that can be placed into formula source text:
       ''' dates wrapped in #, text wrapped in double quotes, numbers bare, and empty values as the
       ''' literal text String.Empty or "0". No format preferences are used here.
       ''' </summary>
       Public Shared Function GetTableValueforMathFormula(ByVal HostFramework As Act.Framework.ActFramework, _
                                                          ByVal FieldName As String, _
                                                          ByVal cContact As Act.Framework.Contacts.Contact, _
                                                          ByVal sEmptyReturnStringValue As String) As String
           Try
               Dim oResult As String = String.Empty
               Dim afd As Act.Framework.Contacts.ContactFieldDescriptor
               Try
                   ' "CONTACT." is eight characters, so "CONTACT.COMPANY" becomes "COMPANY" before
                   ' the descriptor lookup.
                   If FieldName.StartsWith("CONTACT.") Then FieldName = FieldName.Substring(8)
                   afd = GetContactFieldDescriptorByANY(FieldName, HostFramework)
               Catch ex As Exception
                   Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
               End Try

               If afd Is Nothing Then
                   Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
               End If

               Dim sValue As String = Nothing
               Dim DateValue As Date = Nothing
               Dim iTemp As Integer = 0
               Dim lValue As Boolean = False
               Dim qValue As Object = Nothing

               Select Case afd.ACTFieldType
                   Case Act.Framework.Database.FieldDataType.AnnualEvent
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           ' A missing date becomes the date literal for midnight, the value a
                           ' default Date converts to.
                           oResult = "#12:00:00 AM#"
                       Else
                           ' The Date is converted to a string with the current culture and placed
                           ' between # marks to form a date literal.
                           oResult = "#" & DateValue & "#"
                       End If
                   Case Act.Framework.Database.FieldDataType.Date
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           oResult = "#12:00:00 AM#"
                       Else
                           oResult = "#" & DateValue & "#"
                       End If
                   Case Act.Framework.Database.FieldDataType.DateTime
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           oResult = "#12:00:00 AM#"
                       Else
                           oResult = "#" & DateValue & "#"
                       End If
                   Case Act.Framework.Database.FieldDataType.Time
                       DateValue = afd.GetValue(cContact)
                       If DateValue = Nothing Then
                           oResult = "#12:00:00 AM#"
                       Else
                           oResult = "#" & DateValue & "#"
                       End If
                   Case Act.Framework.Database.FieldDataType.Address, _
                   Act.Framework.Database.FieldDataType.EmailAddress, _
                   Act.Framework.Database.FieldDataType.File, _
                   Act.Framework.Database.FieldDataType.HyperLink
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           ' This is the eight-character text String.Empty, not an empty string,
                           ' so the formula sees a reference to an empty string instead of a blank
                           ' gap.
                           oResult = "String.Empty"
                       Else
                           ' The value is wrapped in one double quote on each side, e.g. Smith
                           ' becomes "Smith" including the quotes; quotes inside the value are not
                           ' doubled.
                           oResult = """" & sValue & """"
                       End If
                   Case Act.Framework.Database.FieldDataType.Identity
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           oResult = "String.Empty"
                       Else
                           oResult = """" & sValue & """"
                       End If

                   Case Act.Framework.Database.FieldDataType.HTML
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           oResult = "String.Empty"
                       Else
                           ' HTML content is passed through RTF.ConvertRTFtoTXT before quoting, as
                           ' in GetTableValue.
                           oResult = """" & RTF.ConvertRTFtoTXT(sValue, Nothing) & """"
                       End If

                   Case Act.Framework.Database.FieldDataType.Integer
                       iTemp = afd.GetValue(cContact)
                       If iTemp = Nothing OrElse iTemp = 0 Then
                           oResult = "String.Empty"
                       Else
                           oResult = """" & iTemp.ToString & """"
                       End If

                   Case Act.Framework.Database.FieldDataType.Money
                       iTemp = afd.GetValue(cContact)
                       If iTemp = Nothing OrElse iTemp = 0 Then
                           ' Numeric types give "0" when empty, so arithmetic on a blank field
                           ' still has an operand.
                           oResult = "0"
                       Else
                           ' The value is read into an Integer and converted back to text, so
                           ' fractional parts are rounded away before reaching the formula.
                           oResult = iTemp
                       End If

                   Case Act.Framework.Database.FieldDataType.Float
                       iTemp = afd.GetValue(cContact)
                       If iTemp = Nothing OrElse iTemp = 0 Then
                           oResult = "0"
                       Else
                           oResult = iTemp
                       End If

                   Case Act.Framework.Database.FieldDataType.Numeric
                       iTemp = afd.GetValue(cContact)
                       If iTemp = Nothing OrElse iTemp = 0 Then
                           oResult = "0"
                       Else
                           oResult = iTemp
                       End If

                   ' OLE fields leave the result at String.Empty, the value it was initialised
                   ' with.
                   Case Act.Framework.Database.FieldDataType.OLE

                   Case Act.Framework.Database.FieldDataType.Text, _
                   Act.Framework.Database.FieldDataType.HTML, _
                   Act.Framework.Database.FieldDataType.PhoneNumber, _
                   Act.Framework.Database.FieldDataType.SocialSecurityNumber
                       sValue = afd.GetValue(cContact)
                       If sValue = Nothing Then
                           oResult = "String.Empty"
                       Else
                           oResult = """" & sValue & """"
                       End If

                   Case Act.Framework.Database.FieldDataType.YesNo
                       lValue = afd.GetValue(cContact)
                       If lValue = False Then
                           ' False becomes the text String.Empty, while True becomes "True".
                           oResult = "String.Empty"
                       Else
                           oResult = lValue.ToString
                       End If

               End Select
               Return oResult

           Catch ex As Exception
               Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_CONTAC")
           End Try
       End Function

       ''' <summary>
       ''' Overload that only reorders its arguments to call the version taking the framework last.
       ''' </summary>
       Public Shared Function GetContactMergeFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean, ByVal isMyRecord As Boolean) As ArrayList
           Return GetContactMergeFields(lShowColumnNames, isMyRecord, HostFramework)
       End Function

       ''' <summary>
       ''' Builds one merge-field entry per contact field descriptor that has a display name.
       ''' isMyRecord prefixes the label with "MY:" and lShowColumnNames appends the table and
       ''' column in brackets. For example, display name Company on table TBL_CONTACT, column
       ''' COMPANY, with both flags set gives "MY:Company [TBL_CONTACT.COMPANY]".
       ''' </summary>
       Public Shared Function GetContactMergeFields(ByVal lShowColumnNames As Boolean, ByVal isMyRecord As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As ArrayList
           ' Declared As Object, so the Add calls below are late-bound; the list is returned as an
           ' ArrayList.
           Dim AL As Object = New ArrayList
           Dim FieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = ACTFM.Contacts.GetFieldDescriptors
           ' Each descriptor is cast to ContactFieldDescriptor by the loop variable's type; an
           ' element of another type would throw here.
           For Each oFD As Act.Framework.Contacts.ContactFieldDescriptor In FieldDescriptors
               ' Descriptors without a display name are skipped, so only named fields ever appear
               ' in the list.
               If oFD.DisplayName Is Nothing Then
                   Continue For
               End If
               If isMyRecord Then
                   If lShowColumnNames Then
                       ' Column name, display name, alias and table name are passed through
                       ' unchanged alongside the label, so only the label depends on the flags.
                       AL.Add(New Objects.ObjectMergeField(oFD.ColumnName, "MY:" & oFD.DisplayName & " [" & oFD.TableName & "." & oFD.ColumnName & "]", oFD.ColumnName, oFD.DisplayName, oFD.Alias, oFD.TableName))
                   Else
                       AL.Add(New Objects.ObjectMergeField(oFD.ColumnName, "MY:" & oFD.DisplayName, oFD.ColumnName, oFD.DisplayName, oFD.Alias, oFD.TableName))
                   End If
               Else
                   If lShowColumnNames Then
                       AL.Add(New Objects.ObjectMergeField(oFD.ColumnName, oFD.DisplayName & " [" & oFD.TableName & "." & oFD.ColumnName & "]", oFD.ColumnName, oFD.DisplayName, oFD.Alias, oFD.TableName))
                   Else
                       AL.Add(New Objects.ObjectMergeField(oFD.ColumnName, oFD.DisplayName, oFD.ColumnName, oFD.DisplayName, oFD.Alias, oFD.TableName))
                   End If
               End If
           Next

           Return AL
       End Function

#End Region

   End Class
