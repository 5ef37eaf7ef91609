' Resolves opportunity and product field descriptors in the Act framework from loosely formatted
' field names, and uses them to move values between records and late-bound form controls. The
' ByANY lookups first strip an "OPPORTUNITY " or "TBL_OPPORTUNITY." prefix. They then try each
' single-criterion helper in a fixed order and return the first hit, and finally retry with the
' text after the first dot. Each single-criterion helper scans one manager's descriptor list,
' compares names ignoring case, and returns the first match or Nothing. Each Load and GetValue
' pair must get the same field name and controls, because GetValue picks the control to read with
' the same field-type test Load used to pick the control to fill.
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.ComponentModel

Partial Public Class Opportunities

    ''' <summary>
    ''' Fills a late-bound control with a contact field's value and enables it. It blanks and
    ''' disables the control when the name is empty, is "(NONE)" in any case, or is unknown. The
    ''' controls are typed Object, so Text, Enabled and the label's text are resolved at run time,
    ''' and any object with those members works.
    ''' </summary>
    Public Shared Sub LoadExtendedFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal cControl As Object, ByVal sFieldname As String, ByVal cContact As Act.Framework.Contacts.Contact, ByVal LblField As Object)
        Try
            ' Both sides of Or are evaluated, so a Nothing field name throws on ToUpper and the
            ' exception reaches the caller.
            If sFieldname.ToUpper = "(NONE)".ToUpper Or sFieldname = String.Empty Then
                cControl.Text = String.Empty
                cControl.Enabled = False
            Else
                ' A Nothing descriptor means the framework knows no contact field by this name,
                ' and that case is handled like "(NONE)".
                Dim cFD As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor(sFieldname, True)
                If cFD IsNot Nothing Then
                    cControl.Text = cFD.GetValue(cContact)
                    cControl.Enabled = True
                    ' The label is optional; when given, it shows the field's display name rather
                    ' than the name the caller passed.
                    If LblField IsNot Nothing Then LblField.text = cFD.DisplayName
                Else
                    cControl.Text = String.Empty
                    cControl.Enabled = False
                End If
            End If
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Sub

    ''' <summary>
    ''' Returns a contact field's value as a string. The result is an empty string for an empty or
    ''' "(NONE)" name, an unresolved field, or any failure in lookup or read. Unlike
    ''' LoadExtendedFields, it resolves the name through the Contacts ByANY helper instead of the
    ''' framework's direct lookup.
    ''' </summary>
    Public Shared Function GetValueExtendedField(ByVal HostFramework As Act.Framework.ActFramework, ByVal sFieldname As String, ByVal cContact As Act.Framework.Contacts.Contact) As String
        Try
            Dim sTemp As String = String.Empty
            Try
                If sFieldname.ToUpper = "(NONE)".ToUpper Or sFieldname = String.Empty Then
                    sTemp = String.Empty
                Else
                    Dim cFD As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldname, HostFramework)
                    If cFD IsNot Nothing Then
                        ' GetValue returns an object, so assigning it to a String converts it at
                        ' run time; a failed conversion lands in the catch below.
                        sTemp = cFD.GetValue(cContact)
                    Else
                        sTemp = String.Empty
                    End If
                End If
            Catch ex As Exception
                ' Any failure above, including a Nothing field name, leaves sTemp at String.Empty,
                ' so the caller gets an empty string instead of an exception.
                sFieldname = String.Empty
            End Try
            Return sTemp
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Shows an opportunity custom field in one of two controls. For field data types 8 and 9 the
    ''' numeric control is shown and the text control hidden. Otherwise the text control gets the
    ''' value as a string, plus the field's string-format mask if it has one. The label, if given,
    ''' gets the display name.
    ''' </summary>
    Public Shared Sub LoadCustomFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal OppField As Object, ByVal sFieldName As String, ByVal txtField As Object, ByVal numField As Object, ByVal LblField As Object)
        Try
            ' The name is matched only against opportunity column names, ignoring case; a Nothing
            ' result skips all display work below.
            Dim cFD As OpportunityFieldDescriptor = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName)

            Dim sMask As String = String.Empty
            Try
                ' When cFD is Nothing this loop throws, the empty catch absorbs it, and sMask
                ' stays empty. Attributes are matched by uppercased type name, only the string
                ' format attribute has an effect, and if several were present the last one's mask
                ' wins.
                For Each fA As System.Attribute In cFD.Attributes
                    Select Case fA.GetType.Name.ToUpper
                        Case "STringFormatAttribute".ToUpper
                            sMask = CType(fA, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                        Case "FieldEventsAttribute".ToUpper
                        Case "PickListAttribute".ToUpper
                        Case "DefaulrtftFieldValueAttribute".ToUpper
                        Case "AllowEmptyFieldAttribute".ToUpper
                        Case "LengthAttribute".ToUpper
                        Case "DecimalPrecisionAttribute".ToUpper
                    End Select
                Next
            Catch ex As Exception

            End Try

            If cFD IsNot Nothing Then
                Select Case cFD.ACTFieldType
                    ' Control visibility is set only in this branch, so for other field types the
                    ' visibility the caller set up beforehand stays in place.
                    Case CType(8, Act.Framework.Database.FieldDataType), CType(9, Act.Framework.Database.FieldDataType)
                        txtField.Visible = False
                        numField.Visible = True
                        ' A Nothing value leaves the control's previous content in place; the same
                        ' holds for the text branch below.
                        If OppField IsNot Nothing Then numField.Value = OppField
                    Case Else
                        If OppField IsNot Nothing Then
                            txtField.Text = OppField.ToString
                            If sMask IsNot String.Empty Then txtField.Mask = sMask
                        End If
                End Select
                If LblField IsNot Nothing Then LblField.text = cFD.DisplayName
            End If
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Sub

    ''' <summary>
    ''' Reads back what LoadCustomFields displayed: the numeric control's value for field data types
    ''' 8 and 9, and the text control's Text otherwise. An unresolved field name returns an empty
    ''' string, so the Object result may hold a number or a string.
    ''' </summary>
    Public Shared Function GetValueCustomFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal sFieldName As String, ByVal txtField As Object, ByVal numField As Object) As Object
        Try
            Dim cFD As OpportunityFieldDescriptor = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName)
            If cFD IsNot Nothing Then
                Select Case cFD.ACTFieldType
                    Case CType(8, Act.Framework.Database.FieldDataType), CType(9, Act.Framework.Database.FieldDataType)
                        Return numField.value
                    Case Else
                        Return txtField.Text
                End Select
            End If
            Return String.Empty
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Resolves an opportunity field to a mutable descriptor. The name may carry an "OPPORTUNITY "
    ''' or "TBL_OPPORTUNITY." prefix, be a caption or column name of one of five system fields, or
    ''' be a product column. The stages run in order and the first non-Nothing descriptor wins.
    ''' </summary>
    Public Shared Function GetOpportunityFieldDescriptorByANYMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sFieldName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Try
            Dim cOFD As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
            ' This prefix test is case-sensitive, and the prefix's first space is at index 11, so
            ' "OPPORTUNITY Edit Date" becomes "Edit Date".
            If sFieldName.StartsWith("OPPORTUNITY ") Then sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)

            If sFieldName.ToUpper.StartsWith("TBL_OPPORTUNITY.") Then
                ' 16 is the length of "TBL_OPPORTUNITY.", so "tbl_opportunity.EDITDATE" becomes
                ' "EDITDATE"; this check ignores case.
                sFieldName = sFieldName.Substring(16)
            End If
            Try
                ' Each system field can be reached by its caption or its column name, and is
                ' fetched by its fully qualified name with name type 0. For example, "Edit Date"
                ' uppercases to "EDIT DATE" and maps to "TBL_OPPORTUNITY.EDITDATE".
                Select Case sFieldName.ToUpper
                    Case "Record Creator".ToUpper, "CREATEUSERNAME"
                        cOFD = HostFramework.Opportunities.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.CREATEUSERNAME", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Last Edited By".ToUpper, "EDITUSERNAME"
                        cOFD = HostFramework.Opportunities.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.EDITUSERNAME", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Record Manager".ToUpper, "MANAGERUSERNAME"
                        cOFD = HostFramework.Opportunities.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.MANAGERUSERNAME", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Create Date".ToUpper, "CREATEDATE"
                        cOFD = HostFramework.Opportunities.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.CREATEDATE", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Edit Date".ToUpper, "EDITDATE"
                        cOFD = HostFramework.Opportunities.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.EDITDATE", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    ' PRODUCT gets no framework lookup here and falls through to the helper chain
                    ' with cOFD still Nothing.
                    Case "PRODUCT"
                    Case Else
                        ' Any other name is passed on unchanged with name type 2.
                        cOFD = HostFramework.Opportunities.GetMutableEntityFieldDescriptor(sFieldName, CType(2, Act.Framework.MutableEntities.FieldNameType))
                End Select

                If cOFD IsNot Nothing Then Return cOFD
            Catch ex As Exception
                ' A framework exception is ignored so the helper chain below still runs.
                Dim sFormat As String = ""
            End Try

            ' The order matters: alias, then display name, then opportunity column name, then
            ' product column name through the data-member helper. A name that matches more than
            ' one way resolves by the earliest.
            cOFD = GetOpportunityFieldDescriptorByAliasMutable(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD
            cOFD = GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD
            cOFD = GetOpportunityFieldDescriptorByColumnNameMutable(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD
            cOFD = GetOpportunityFieldDescriptorByDataMemberMutable(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD

            Try
                ' As a last resort, only the text after the first dot is retried through the same
                ' four helpers, so "TBL_PRODUCT.NAME" is looked up as "NAME" and the table part
                ' does not restrict the match.
                If sFieldName.IndexOf(".") <> -1 Then
                    Dim sTable As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                    Dim sField As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                    If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByAliasMutable(HostFramework, sField)
                    If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, sField)
                    If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByColumnNameMutable(HostFramework, sField)
                    If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByDataMemberMutable(HostFramework, sField)
                End If
            Catch ex2 As Exception

            End Try

            If cOFD IsNot Nothing Then Return cOFD
            Return Nothing

        Catch ex2 As Exception
            ' Throw without an argument keeps the original stack trace.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same staged resolution as the Mutable version but returns an
    ''' OpportunityFieldDescriptor. It tests the "OPPORTUNITY " prefix ignoring case, has no
    ''' system-field mapping, and its data-member stage searches opportunity descriptors, not
    ''' product descriptors.
    ''' </summary>
    Public Shared Function GetOpportunityFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As Act.Framework.ActFramework) As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Try
            Dim cOFD As OpportunityFieldDescriptor = Nothing
            ' For "opportunity Stage", the test passes on the uppercased copy and the original is
            ' cut after its first space, which gives "Stage".
            If sFieldName.ToUpper.StartsWith("OPPORTUNITY ") Then sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)

            cOFD = GetOpportunityFieldDescriptorByAlias(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD
            cOFD = GetOpportunityFieldDescriptorByDisplayName(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD
            cOFD = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD
            cOFD = GetOpportunityFieldDescriptorByDataMember(HostFramework, sFieldName)
            If cOFD IsNot Nothing Then Return cOFD

            If cOFD Is Nothing Then
                Try
                    ' Only the text after the first dot is retried, and the table part is not
                    ' checked.
                    If sFieldName.IndexOf(".") <> -1 Then
                        Dim sTable As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim sField As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByAlias(HostFramework, sField)
                        If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByDisplayName(HostFramework, sField)
                        If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByColumnName(HostFramework, sField)
                        If cOFD Is Nothing Then cOFD = GetOpportunityFieldDescriptorByDataMember(HostFramework, sField)
                    End If

                    If cOFD Is Nothing Then
                        ' These three retries run a case-sensitive prefix test on a name that
                        ' already lost one "OPPORTUNITY ", so they act only on a doubled prefix.
                        ' "OPPORTUNITY OPPORTUNITY Stage" is cut to "OPPORTUNITY Stage" above and
                        ' then, through Substring(12), to "Stage". They try column name, then data
                        ' member, then display name.
                        If sFieldName.StartsWith("OPPORTUNITY ") Then
                            cOFD = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(12))
                        End If
                    End If

                    If cOFD Is Nothing Then
                        If sFieldName.StartsWith("OPPORTUNITY ") Then
                            cOFD = GetOpportunityFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(12))
                        End If
                    End If

                    If cOFD Is Nothing Then
                        If sFieldName.StartsWith("OPPORTUNITY ") Then
                            cOFD = GetOpportunityFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(12))
                        End If
                    End If
                Catch ex As Exception

                End Try
            Else
                Return cOFD
            End If

            If cOFD IsNot Nothing Then Return cOFD
            Return Nothing
        Catch ex2 As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the first opportunity descriptor whose alias equals the given name, ignoring case,
    ''' or Nothing; descriptors without an alias are skipped. The loop variable is Object, so Alias
    ''' is resolved at run time.
    ''' </summary>
    Friend Shared Function GetOpportunityFieldDescriptorByAliasMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAliasName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each cFD As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    If cFD.Alias IsNot Nothing Then
                        If sAliasName.ToUpper = cFD.Alias.ToUpper Then Return cFD
                    End If
                Next
            End If
            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Runs the same alias scan as the Mutable version. On return, the match is converted to
    ''' OpportunityFieldDescriptor, which throws InvalidCastException if it is of another type.
    ''' </summary>
    Friend Shared Function GetOpportunityFieldDescriptorByAlias(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAliasName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each cFD As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    If cFD.Alias IsNot Nothing Then
                        If sAliasName.ToUpper = cFD.Alias.ToUpper Then Return cFD
                    End If
                Next
            End If
            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Matches product descriptors from the opportunity product manager by column name, ignoring
    ''' case; this is how the Mutable ByANY lookup reaches product fields. A descriptor whose
    ''' comparison throws is logged under this method's name and skipped, so one bad entry does not
    ''' end the search.
    ''' </summary>
    Friend Shared Function GetOpportunityFieldDescriptorByDataMemberMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDataMember As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each oFD As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                    Try
                        If sDataMember.ToUpper = oFD.ColumnName.ToUpper Then Return oFD
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "GetOpportunityFieldDescriptorByDataMemberMutable")
                    End Try
                Next
            End If
            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Scans opportunity descriptors by column name, ignoring case. There is no per-item catch, so
    ''' a descriptor with a Nothing ColumnName ahead of the match throws, and the exception is
    ''' rethrown.
    ''' </summary>
    Friend Shared Function GetOpportunityFieldDescriptorByDataMember(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDataMember As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each cFD As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    If sDataMember.ToUpper = cFD.ColumnName.ToUpper Then Return cFD
                Next
            End If
            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Scans opportunity descriptors by column name, ignoring case, and returns the first match as
    ''' a mutable descriptor. It returns Nothing when no descriptor matches or HostFramework is
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetOpportunityFieldDescriptorByColumnNameMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each cFD As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    If sColumnName.ToUpper = cFD.ColumnName.ToUpper Then Return cFD
                Next
            End If
            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Looks up a product field by column name over the opportunity product manager's descriptors;
    ''' the comparison ignores case and the first match wins.
    ''' </summary>
    Public Shared Function GetProductFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each oFD As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                    If sColumnName.ToUpper = oFD.ColumnName.ToUpper Then Return oFD
                Next
            End If
            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' This two-argument overload ignores the table, so if two tables share a column name, the
    ''' descriptor listed first wins. LoadCustomFields, GetValueCustomFields and the ByANY chain all
    ''' rely on it.
    ''' </summary>
    Friend Shared Function GetOpportunityFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each cFD As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    If sColumnName.ToUpper = cFD.ColumnName.ToUpper Then Return cFD
                Next
            End If
            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

    ''' <summary>
    ''' Matches both column name and table name, ignoring case. If nothing matches, it retries once
    ''' with the table name's TBL_ prefix toggled, so "OPPORTUNITY" and "TBL_OPPORTUNITY" find the
    ''' same descriptor.
    ''' </summary>
    Public Shared Function GetOpportunityFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sTableName As String, ByVal sColumnName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each cFD As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    ' And evaluates both comparisons, so a descriptor with a Nothing TableName
                    ' throws even when its column differs.
                    If sColumnName.ToUpper = cFD.ColumnName.ToUpper And sTableName.ToUpper = cFD.TableName.ToUpper Then Return cFD
                Next
            End If

            ' The table name needs at least four characters, because a shorter one makes Substring
            ' throw and the exception is rethrown. "TBL_OPPORTUNITY" becomes "OPPORTUNITY", and
            ' "OPPORTUNITY" becomes "TBL_OPPORTUNITY".
            If sTableName.Substring(0, 4).ToUpper = "TBL_" Then
                sTableName = sTableName.Substring(4)
            Else
                sTableName = "TBL_" & sTableName
            End If

            If HostFramework IsNot Nothing Then
                For Each cFD As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    If sColumnName.ToUpper = cFD.ColumnName.ToUpper And sTableName.ToUpper = cFD.TableName.ToUpper Then Return cFD
                Next
            End If

            Return Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Function

End Class
