' Turns a grid data-member name such as "CONTACT CREATE DATE" into a bracketed SQL column
' reference for a child entity, for use in OLE DB queries. The one shared function upper-cases the
' name and takes the entity prefix from it: the text up to and including the first space. It then
' checks the name against a fixed table of system columns, product fields and activity properties.
' Names not in that table go to fallback rules that depend on whether an ORDER BY clause is being
' built, on the host table and on the field's type, and image and blob columns are wrapped in
' CONVERT. An unmapped name or any exception gives an empty string, which callers can read as "no
' column".
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities.EntityTypeField
Imports Gallanex.Common.Classes.CustomSubEntityGallanex

Partial Public Class SQL

#Region " Methods - Public "

    ''' <summary>
    ''' ACTField and EntityManager are typed Object, so their members (ACTFieldType, Alias,
    ''' ManagedEntity.Name) are resolved late at run time, and a missing member raises an exception
    ''' rather than a compile error. An empty return means the member has no usable column.
    ''' </summary>
    Public Shared Function ConvertDataMemberForOLEDB2Child(ByVal HostTableName As ACTTableName, ByVal entityname As String, ByVal sDataMember As String, ByVal ACTField As Object, ByVal OrderBy As Boolean, ByVal EntityManager As Object) As String
        Try
            Dim sReturn As String = String.Empty  'Return Value of this method

            ' Each Case label below is built by upper-casing its literal, so the upper-cased
            ' member can be compared against it directly; quotes are removed before the name is
            ' spliced into SQL text.
            sDataMember = sDataMember.ToUpper.Replace("'", "")
            entityname = entityname.ToUpper

            ' Text is the default, so a Nothing ACTField, or one whose ACTFieldType cannot be
            ' read, falls through to a plain, unconverted column reference in the fallback rules.
            Dim eACTDataType As FieldDataType = FieldDataType.Text
            If ACTField IsNot Nothing Then
                Try
                    eACTDataType = ACTField.ACTFieldType

                Catch ex As Exception

                End Try
            End If

            Dim sEntityPeriodSpace As String = ""

            ' When an entity manager is given and the member starts with the entity name, the
            ' prefix comes from the managed entity's own name plus a space, as that name is
            ' returned, instead of being cut from the member text.
            If sDataMember.StartsWith(entityname) Then
                If EntityManager IsNot Nothing Then
                    sEntityPeriodSpace = EntityManager.ManagedEntity.Name + " "
                Else
                    ' IndexOf gives the first space, so "CONTACT CREATE DATE" yields 7 and a
                    ' prefix of "CONTACT " (8 characters); with no space IndexOf is -1 and the
                    ' prefix is empty.
                    sEntityPeriodSpace = sDataMember.Substring(0, sDataMember.IndexOf(" ") + 1)
                End If

            Else
                sEntityPeriodSpace = sDataMember.Substring(0, sDataMember.IndexOf(" ") + 1)
            End If

            ' A member without a space has no entity qualifier to build a table reference from, so
            ' nothing can be mapped.
            If sEntityPeriodSpace = String.Empty Then
                Return String.Empty
            End If

            ' Case labels are tested in order and the first match wins, so the prefix-relative
            ' system fields are checked before the fixed activity and product names.
            Select Case sDataMember
                ' Trim drops the prefix's trailing space, so "CONTACT CREATE DATE" becomes
                ' "[CONTACT].[CREATE_DATE]"; the three spellings share one column.
                Case sEntityPeriodSpace & "Create Date".ToUpper, sEntityPeriodSpace & "CREATION DATE".ToUpper, sEntityPeriodSpace & "CREATEDATE".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[CREATE_DATE]"
                Case sEntityPeriodSpace & "Edit Date".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[EDIT_DATE]"
                Case sEntityPeriodSpace & "Last Edited by".ToUpper
                    ' For activities the table qualifier is the entity name itself rather than the
                    ' prefix, which matters when the prefix came from the entity manager.
                    If entityname.ToUpper = "ACTIVITY" Then
                        sReturn = "[" & entityname.Trim.ToUpper & "].[LAST_EDITED_BY]"
                    Else
                        sReturn = "[" & sEntityPeriodSpace.Trim & "].[LAST_EDITED_BY]"
                    End If

                Case sEntityPeriodSpace & "Record Creator".ToUpper, sEntityPeriodSpace & "CREATEUSERNAME".ToUpper
                    If entityname.ToUpper = "ACTIVITY" Then
                        sReturn = "[" & entityname.Trim.ToUpper & "].[RECORD_CREATOR]"
                    Else
                        sReturn = "[" & sEntityPeriodSpace.Trim & "].[RECORD_CREATOR]"
                    End If

                Case sEntityPeriodSpace & "Record Manager".ToUpper
                    If entityname.ToUpper = "ACTIVITY" Then
                        ' An activity has no RECORD_MANAGER column here; its manager is the
                        ' ORGANIZER column.
                        sReturn = "[" & entityname.Trim.ToUpper & "].[ORGANIZER]"
                    Else
                        sReturn = "[" & sEntityPeriodSpace.Trim & "].[RECORD_MANAGER]"
                    End If

                Case sEntityPeriodSpace & "Birth Date".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[BIRTH_DATE]"

                Case sEntityPeriodSpace & "IMPORT DATE".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[IMPORT_DATE]"
                Case sEntityPeriodSpace & "LAST ATTEMPT".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[LAST_ATTEMPT]"
                Case sEntityPeriodSpace & "LAST E-MAIL".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[LAST_E-MAIL]"
                Case sEntityPeriodSpace & "LAST MEETING".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[LAST_MEETING]"
                Case sEntityPeriodSpace & "LAST REACH".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[LAST_REACH]"
                Case sEntityPeriodSpace & "LETTER DATE".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[LETTER_DATE]"

                ' Matches the entity's key, for example "CONTACT CONTACTID", which becomes
                ' "[CONTACT].[CONTACTID]".
                Case sEntityPeriodSpace & sEntityPeriodSpace.Trim & "ID".ToUpper
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sEntityPeriodSpace.Trim & "ID]"

                ' Emits a SQL empty-string literal, so the query still has a value in this column
                ' slot without reading a table column.
                Case "OPPORTUNITY PRODUCT"
                    sReturn = " '' "
                ' Product fields always use the fixed PRODUCT_SERVICE qualifier, whatever prefix
                ' was derived.
                Case "PRODUCT_SERVICE PRICE"
                    sReturn = "PRODUCT_SERVICE.UNIT_Price"
                Case "PRODUCT_SERVICE COST"
                    sReturn = "PRODUCT_SERVICE.UNIT_COST"
                Case "PRODUCT_SERVICE ADJUSTED PRICE"
                    sReturn = "PRODUCT_SERVICE.[DISCOUNT_PRICE]"
                Case "PRODUCT_SERVICE DISCOUNT"
                    sReturn = "PRODUCT_SERVICE.[UNIT_DISCOUNT]"
                Case "PRODUCT_SERVICE SUBTOTAL"
                    sReturn = "PRODUCT_SERVICE.[EXTENDED_AMT]"
                Case "PRODUCT_SERVICE ITEM #"
                    sReturn = "PRODUCT_SERVICE.[ITEM_CODE]"
                Case "PRODUCT_SERVICE TYPE"
                    sReturn = "PRODUCT_SERVICE.[ITEM_TYPE]"

                ' These opportunity user-name properties are aliases for the same columns as
                ' Record Manager and Last Edited by.
                Case "OPPORTUNITY MANAGERUSERNAME"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[RECORD_MANAGER]"
                Case "OPPORTUNITY EDITUSERNAME"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[LAST_EDITED_BY]"

                ' ALARMDUE and LEADMINUTES both read LEAD_MINUTES, so the same stored value serves
                ' either property.
                Case "ACTIVITY ALARMDUE"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[LEAD_MINUTES]"
                Case "ACTIVITY ISCLEARED"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[IS_CLEARED]"
                Case "ACTIVITY ALARMED"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[IS_ALARMED]"

                Case "ACTIVITY TYPENAME"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[ACTIVITY_TYPE]"

                Case "ACTIVITY EDITDATE"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[EDIT_DATE]"
                ' Start and end properties share two columns: DATE, TIME, OCCURTIME and STARTTIME
                ' all map to START_DATE_TIME.
                Case "ACTIVITY ENDTIME", "ACTIVITY OCCURENDTIME"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[END_DATE_TIME]"
                Case "ACTIVITY DATE", "ACTIVITY OCCURTIME"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[START_DATE_TIME]"
                Case "ACTIVITY TIME", "ACTIVITY STARTTIME"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[START_DATE_TIME]"
                Case "ACTIVITY PRIORITYNAME"
                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[PRIORITY]"
                ' These activity properties have no single backing column, so an empty string is
                ' returned at the end and the caller leaves them out of the SQL.
                Case "ACTIVITY SCHEDULEDWITH" : sReturn = String.Empty
                Case "ACTIVITY ASSOCIATEDWITH" : sReturn = String.Empty
                Case "ACTIVITY HASATTACHMENT" : sReturn = String.Empty
                Case "ACTIVITY ATTACHMENTFILE" : sReturn = String.Empty
                Case "ACTIVITY DURATIONDAYSUP" : sReturn = String.Empty
                Case "ACTIVITY ORIGINALTIME" : sReturn = String.Empty
                Case "ACTIVITY PRIORITYSORTID" : sReturn = String.Empty
                Case "ACTIVITY RECURRINGSPEC" : sReturn = String.Empty
                Case "ACTIVITY RESOURCES" : sReturn = String.Empty
                Case "ACTIVITY SCHEDULEDWITHCOMPANY" : sReturn = String.Empty
                Case "ACTIVITY SCHEDULEDWITHEMAIL" : sReturn = String.Empty
                Case "ACTIVITY SCHEDULEDWITHPHONE" : sReturn = String.Empty
                Case "ACTIVITY SCHEDULEDWITHPHONEEXT" : sReturn = String.Empty
                Case "ACTIVITY STARTTIMEMONTH" : sReturn = String.Empty
                Case "ACTIVITY STARTTIMEWEEK" : sReturn = String.Empty
                Case "ACTIVITY TIMEANDDURATIONSTRING" : sReturn = String.Empty
                Case "ACTIVITY TIMESTRING" : sReturn = String.Empty
                Case "ACTIVITY CONTACTCOUNT" : sReturn = String.Empty


                ' The duration properties, in either unit, read the same DURATION column; no unit
                ' conversion is done here.
                Case "ACTIVITY DURATIONVALUE" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[DURATION]"
                Case "ACTIVITY DURATIONVALUEHOURS" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[DURATION]"
                Case "ACTIVITY ISINVITATIONACKNOWLEDGED" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[IS_ACKNOWLEDGED]"
                Case "ACTIVITY INVITATIONSTATUS" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[INVITATION_SENT]"
                Case "ACTIVITY ISTIMELESS" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[IS_TIMELESS]"

                Case "ACTIVITY LEADMINUTES" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[LEAD_MINUTES]"
                Case "ACTIVITY PRIVATE" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[IS_PRIVATE]"

                ' The recurring flag is taken from the IS_RECURENDLESS column.
                Case "ACTIVITY RECURRING" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[IS_RECURENDLESS]"

                ' Both the scheduling user and the user scheduled for read ORGANIZER, as does the
                ' activity Record Manager case above.
                Case "ACTIVITY SCHEDULEDBY" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[ORGANIZER]"
                Case "ACTIVITY SCHEDULEDFOR" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[ORGANIZER]"

                Case "ACTIVITY DURATION" : sReturn = "[" & sEntityPeriodSpace.Trim & "].[DURATION]"

                Case Else

                    ' Unlike the select-list branch further down, the ORDER BY rules keep the
                    ' whole member, prefix included, as the column name: "COMPANY NAME" becomes
                    ' "[COMPANY].[COMPANY NAME]".
                    If OrderBy Then  'we are building an OrderBy clause, and these rules will not work
                        Select Case HostTableName

                            Case ACTTableName.Contact
                                'all Core ACT Child Entities consist of single values with just the field name alone (no period delimited field names))

                                Select Case sEntityPeriodSpace

                                    ' These four prefixes are the core entities, whose members are
                                    ' used as column names without a type lookup.
                                    Case "CONTACT ",
                                         "COMPANY ",
                                         "GROUP ",
                                         "OPPORTUNITY "

                                        'This field is a Core ACT field, and its individually displayed in a single cell
                                        'in a grid cell when displayed against a parent entity.
                                        'Accordingly its name should just be the the field name alone (no period delimited field names))

                                        sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "]"

                                    ' Any other prefix under a Contact host needs its field
                                    ' descriptor. The descriptor is found from the entity name
                                    ' plus the member, and its type, not the one read from
                                    ' ACTField, decides the conversion.
                                    Case Else
                                        'This is an Alternate Lookup value or a UDF value, and its individually displayed in a single cell
                                        'in a grid cell when displayed against a parent entity.
                                        'Accordingly its name should just be the the field name alone (no period delimited field names))

                                        'convert this Alternate Lookup or UDF value from nText to nVarChar to avoid Error Messages from the ODBC Drivers
                                        Dim fdCustomUDF As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Global.Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(entityname & " " & sDataMember, EntityManager)
                                        ' A member with no descriptor cannot be typed or placed,
                                        ' so the function returns at once with an empty string.
                                        If fdCustomUDF IsNot Nothing Then
                                            Select Case fdCustomUDF.ACTFieldType
                                                Case FieldDataType.Image
                                                    sReturn = " CONVERT([VARCHAR](8000), [" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "])"
                                                Case FieldDataType.BLOB
                                                    ' Blob columns are cut to a 50-byte VARBINARY so
                                                    ' that they can be sorted on.
                                                    sReturn = " CONVERT([VARBINARY](50), [" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "])"
                                                Case Else
                                                    sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "]"
                                            End Select
                                        Else
                                            'this is not an ACT field we know how to handle, return String.Empty
                                            Return String.Empty
                                        End If
                                End Select

                            ' Hosts other than Contact skip the descriptor lookup and use the type
                            ' read from ACTField at the start, which is Text when none could be
                            ' read.
                            Case Else
                                Select Case eACTDataType
                                    Case FieldDataType.Image
                                        sReturn = " CONVERT([VARCHAR](8000), [" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "])"
                                    Case FieldDataType.BLOB
                                        sReturn = " CONVERT([VARBINARY](50), [" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "])"
                                    Case Else
                                        sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "]"
                                End Select

                        End Select
                    Else   'we are not building an OrderBy clause

                        ' A field object whose type has no Alias property is treated as a plain
                        ' field. TypeDescriptor reflects over the object's properties, so no
                        ' late-bound call is made for this test.
                        If TypeDescriptor.GetProperties(ACTField)("Alias") Is Nothing Then  'this is a true ACT! Field

                            ' The column name is the text after the first space, so "CONTACT
                            ' PHONE" becomes "[CONTACT].[PHONE]"; if the member does not start
                            ' with the prefix, it is used whole.
                            If sDataMember.ToUpper.StartsWith(sEntityPeriodSpace.ToUpper) Then
                                sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sDataMember.Substring(sDataMember.IndexOf(" ") + 1) & "]"
                            Else
                                sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "]"
                            End If
                        ElseIf ACTField.Alias Is Nothing Then   'this is lookup

                            ' A lookup field, whose Alias property exists but is Nothing, follows
                            ' the same prefix-stripping rule as a plain field.
                            If sDataMember.ToUpper.StartsWith(sEntityPeriodSpace.ToUpper) Then
                                sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sDataMember.Substring(sDataMember.IndexOf(" ") + 1) & "]"
                            Else
                                sReturn = "[" & sEntityPeriodSpace.Trim & "].[" & sDataMember & "]"
                            End If
                        Else  'this is a user-defined filed
                            ' For a user-defined field the Alias value, not the member text, names
                            ' the column.
                            sReturn = "[" + sEntityPeriodSpace.Trim + "].[" + ACTField.Alias + "]"
                        End If
                    End If

            End Select

            ' Members matched by no Case and not assigned in the fallback rules return the empty
            ' string set at the start.
            Return sReturn


        Catch ex As Exception
            ' Errors are logged and reported as an empty string, so callers handle a failure the
            ' same way as an unmapped member.
            LogError.Write(ex, "ConvertDataMemberForOLEDB2")
            Return String.Empty
        End Try
    End Function

#End Region

End Class
