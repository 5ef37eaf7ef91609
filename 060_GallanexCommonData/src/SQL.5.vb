' Turns a data-member label (a table alias, a space, then a field caption, such as "Contact Create
' Date") into a bracketed OLE DB column reference, and runs single-value queries over OLE DB.
' ConvertDataMemberForOLEDB2 works only on strings. It builds no query and opens no connection,
' and any failure is logged and gives an empty string. GetTotalValue and GetHighestValue each open
' their own connection from the host framework's OLE DB connection string, run one scalar command,
' close the connection and return the value. Every method here logs exceptions through
' LogError.Write and returns an empty string instead of throwing.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Act.Framework.Database
Imports System.Text.RegularExpressions
Imports Act.Framework
Imports Act.Framework.Database.BaseClasses
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities


Imports System.Data.OleDb


Partial Public Class SQL


    ''' <summary>
    ''' Resolves a column reference in three tiers. Known captions map to fixed column names.
    ''' Captions with no column map to an empty string. Anything else is bracketed from the alias
    ''' and field text, with a type-dependent CONVERT when OrderBy is set.
    ''' </summary>
    Public Shared Function ConvertDataMemberForOLEDB2(ByVal HostTableName As ACTTableName, ByVal entityname As String, ByVal sDataMember As String, ByVal ACTField As Object, ByVal OrderBy As Boolean, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As String
        Try
            Dim returnstring As String = String.Empty
            ' Uppercasing and removing quotes lets the uppercase Case labels match whatever casing
            ' callers pass; for example, "Contact 'Create Date'" becomes "CONTACT CREATE DATE".
            sDataMember = sDataMember.ToUpper.Replace("'", "")
            entityname = entityname.ToUpper

            ' The default is eString. ACTField is late-bound Object, so reading ACTFieldType fails
            ' on objects without that member, and the empty Catch keeps the default in that case.
            Dim ACTFieldType As FieldDataType = FieldDataType.eString
            If Not ACTField Is Nothing Then
                Try
                    ACTFieldType = ACTField.ACTFieldType
                Catch ex As Exception
                End Try
            End If

            ' TableAlias keeps its trailing space because the Case labels below are built as
            ' TableAlias plus caption. For "CONTACT CREATE DATE", IndexOf(" ") is 7, so the alias
            ' is "CONTACT ".
            Dim TableAlias As String = ""
            If sDataMember.StartsWith(entityname) Then

                If Not EntityManager Is Nothing Then
                    ' With a manager, the alias comes from the managed entity's name rather than
                    ' from the data member text.
                    TableAlias = String.Concat(EntityManager.ManagedEntity.Name, " ")
                Else
                    ' If there is no space, IndexOf returns -1, Substring(0, 0) gives an empty
                    ' alias, and the check below returns an empty string.
                    TableAlias = sDataMember.Substring(0, sDataMember.IndexOf(" ") + 1)
                End If

            Else
                TableAlias = sDataMember.Substring(0, sDataMember.IndexOf(" ") + 1)
            End If

            If TableAlias = String.Empty Then
                Return String.Empty
            End If

            ' Case expressions are tested top to bottom and the first match wins. The alias-built
            ' labels therefore take precedence over the literal "ACTIVITY ..." labels further
            ' down.
            Select Case sDataMember

                Case String.Concat(TableAlias, "Create Date".ToUpper), String.Concat(TableAlias, "CREATION DATE".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[CREATE_DATE]")

                Case String.Concat(TableAlias, "Edit Date".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[EDIT_DATE]")

                Case String.Concat(TableAlias, "Last Edited by".ToUpper)
                    ' For activities, the entity name is used as the table name instead of the
                    ' alias.
                    If entityname.ToUpper = "ACTIVITY" Then
                        returnstring = String.Concat("[", entityname.Trim.ToUpper, "].[LAST_EDITED_BY]")
                    Else
                        returnstring = String.Concat("[", TableAlias.Trim, "].[LAST_EDITED_BY]")
                    End If

                Case String.Concat(TableAlias, "Record Creator".ToUpper), String.Concat(TableAlias, "CREATEUSERNAME".ToUpper)
                    If entityname.ToUpper = "ACTIVITY" Then
                        returnstring = String.Concat("[", entityname.Trim.ToUpper, "].[RECORD_CREATOR]")
                    Else
                        returnstring = String.Concat("[", TableAlias.Trim, "].[RECORD_CREATOR]")
                    End If

                Case String.Concat(TableAlias, "Record Manager".ToUpper)
                    If entityname.ToUpper = "ACTIVITY" Then
                        returnstring = String.Concat("[", entityname.Trim.ToUpper, "].[ORGANIZER]")
                    Else
                        returnstring = String.Concat("[", TableAlias.Trim, "].[RECORD_MANAGER]")
                    End If

                Case String.Concat(TableAlias, "Birth Date".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[BIRTH_DATE]")

                Case String.Concat(TableAlias, "IMPORT DATE".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[IMPORT_DATE]")

                Case String.Concat(TableAlias, "LAST ATTEMPT".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LAST_ATTEMPT]")

                Case String.Concat(TableAlias, "LAST E-MAIL".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LAST_E-MAIL]")

                Case String.Concat(TableAlias, "LAST MEETING".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LAST_MEETING]")

                Case String.Concat(TableAlias, "LAST REACH".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LAST_REACH]")

                Case String.Concat(TableAlias, "LETTER DATE".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LETTER_DATE]")

                ' Matches the alias repeated plus ID; for example, "CONTACT " + "CONTACT" + "ID"
                ' gives "CONTACT CONTACTID", which maps to "[CONTACT].[CONTACTID]".
                Case String.Concat(TableAlias, TableAlias.Trim, "ID".ToUpper)
                    returnstring = String.Concat("[", TableAlias.Trim, "].[", TableAlias.Trim, "ID]")

                ' Opportunity product gives an empty string literal in the SQL, not a column.
                Case "OPPORTUNITY PRODUCT"
                    returnstring = " '' "

                ' Product captions map to fixed PRODUCT_SERVICE columns, whatever the alias or
                ' entity.
                Case "PRODUCT_SERVICE PRICE"
                    returnstring = "PRODUCT_SERVICE.UNIT_Price"

                Case "PRODUCT_SERVICE COST"
                    returnstring = "PRODUCT_SERVICE.UNIT_COST"

                Case "PRODUCT_SERVICE ADJUSTED PRICE"
                    returnstring = "PRODUCT_SERVICE.[DISCOUNT_PRICE]"

                Case "PRODUCT_SERVICE DISCOUNT"
                    returnstring = "PRODUCT_SERVICE.[UNIT_DISCOUNT]"

                Case "PRODUCT_SERVICE SUBTOTAL"
                    returnstring = "PRODUCT_SERVICE.[EXTENDED_AMT]"

                Case "PRODUCT_SERVICE ITEM #"
                    returnstring = "PRODUCT_SERVICE.[ITEM_CODE]"

                Case "PRODUCT_SERVICE TYPE"
                    returnstring = "PRODUCT_SERVICE.[ITEM_TYPE]"


                Case "OPPORTUNITY MANAGERUSERNAME"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[RECORD_MANAGER]")

                Case "OPPORTUNITY EDITUSERNAME"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LAST_EDITED_BY]")


                ' Activity captions from here on are matched literally. Most use the computed
                ' alias as the table name.
                Case "ACTIVITY ALARMDUE"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LEAD_MINUTES]")


                Case "ACTIVITY ISCLEARED"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[IS_CLEARED]")


                Case "ACTIVITY ALARMED"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[IS_ALARMED]")

                Case "ACTIVITY TYPENAME"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[ACTIVITY_TYPE]")

                Case "ACTIVITY EDITDATE"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[EDIT_DATE]")

                ' Occurrence and start/end aliases share the same underlying date-time columns, so
                ' sorting or selecting on either name gives the same result.
                Case "ACTIVITY ENDTIME", "ACTIVITY OCCURENDTIME"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[END_DATE_TIME]")


                Case "ACTIVITY DATE", "ACTIVITY OCCURTIME"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[START_DATE_TIME]")

                Case "ACTIVITY TIME", "ACTIVITY STARTTIME"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[START_DATE_TIME]")

                Case "ACTIVITY PRIORITYNAME"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[PRIORITY]")


                ' These activity members have no mapped column and produce an empty string, the
                ' same result an unresolvable alias gives.
                Case "ACTIVITY SCHEDULEDWITH"
                    returnstring = String.Empty

                Case "ACTIVITY ASSOCIATEDWITH"
                    returnstring = String.Empty

                Case "ACTIVITY HASATTACHMENT"
                    returnstring = String.Empty

                Case "ACTIVITY ATTACHMENTFILE"
                    returnstring = String.Empty

                Case "ACTIVITY DURATIONDAYSUP"
                    returnstring = String.Empty

                Case "ACTIVITY ORIGINALTIME"
                    returnstring = String.Empty

                Case "ACTIVITY PRIORITYSORTID"
                    returnstring = String.Empty

                Case "ACTIVITY RECURRINGSPEC"
                    returnstring = String.Empty

                Case "ACTIVITY RESOURCES"
                    returnstring = String.Empty


                Case "ACTIVITY SCHEDULEDWITHCOMPANY"
                    returnstring = String.Empty

                Case "ACTIVITY SCHEDULEDWITHEMAIL"
                    returnstring = String.Empty


                Case "ACTIVITY SCHEDULEDWITHPHONE"
                    returnstring = String.Empty


                Case "ACTIVITY SCHEDULEDWITHPHONEEXT"
                    returnstring = String.Empty


                Case "ACTIVITY STARTTIMEMONTH"
                    returnstring = String.Empty

                Case "ACTIVITY STARTTIMEWEEK"
                    returnstring = String.Empty


                Case "ACTIVITY TIMEANDDURATIONSTRING"
                    returnstring = String.Empty

                Case "ACTIVITY TIMESTRING"
                    returnstring = String.Empty

                Case "ACTIVITY CONTACTCOUNT"
                    returnstring = String.Empty


                ' Both duration captions return the raw DURATION column; any conversion to hours
                ' is not done here.
                Case "ACTIVITY DURATIONVALUE"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[DURATION]")


                Case "ACTIVITY DURATIONVALUEHOURS"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[DURATION]")


                Case "ACTIVITY ISINVITATIONACKNOWLEDGED"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[IS_ACKNOWLEDGED]")


                Case "ACTIVITY INVITATIONSTATUS"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[INVITATION_SENT]")


                Case "ACTIVITY ISTIMELESS"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[IS_TIMELESS]")


                Case "ACTIVITY LEADMINUTES"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[LEAD_MINUTES]")

                Case "ACTIVITY PRIVATE"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[IS_PRIVATE]")

                Case "ACTIVITY RECURRING"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[IS_RECURENDLESS]")

                Case "ACTIVITY SCHEDULEDBY"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[ORGANIZER]")

                Case "ACTIVITY SCHEDULEDFOR"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[ORGANIZER]")

                Case "ACTIVITY DURATION"
                    returnstring = String.Concat("[", TableAlias.Trim, "].[DURATION]")


                Case Else


                    ' Unmatched members are the general path. When ordering, the column reference
                    ' may be wrapped in CONVERT depending on the field type.
                    If OrderBy = True Then


                        If HostTableName = ACTTableName.Activity Then

                            ' On an activity host, contact, company, group and opportunity aliases
                            ' get the full uppercased data member as the column name, without a
                            ' type check.
                            If TableAlias = String.Concat("CONTACT", " ") Then
                                returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                            ElseIf TableAlias = String.Concat("COMPANY", " ") Then
                                returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                            ElseIf TableAlias = String.Concat("GROUP", " ") Then
                                returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                            ElseIf TableAlias = String.Concat("OPPORTUNITY", " ") Then
                                returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                            Else
                                ' Other aliases on an activity host look up a custom sub-entity
                                ' field descriptor using entity name, space, data member. No
                                ' descriptor means no column can be built, so an empty string is
                                ' returned.
                                Dim acfield_ As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(String.Concat(entityname, " ", sDataMember), EntityManager)
                                If Not acfield_ Is Nothing Then
                                    Select Case acfield_.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.eVarcharMax
                                            ' eVarcharMax fields are sorted as VARCHAR(8000), type
                                            ' 14 as VARBINARY(50), and every other type by the
                                            ' plain column.
                                            returnstring = String.Concat(" CONVERT([VARCHAR](8000), [", TableAlias.Trim, "].[", sDataMember, "])")
                                        Case 14
                                            returnstring = String.Concat(" CONVERT([VARBINARY](50), [", TableAlias.Trim, "].[", sDataMember, "])")
                                        Case Else
                                            returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                                    End Select
                                Else
                                    Return String.Empty
                                End If
                            End If
                        Else
                            ' Non-activity hosts use the type read from ACTField earlier, which is
                            ' eString when none was available.
                            Select Case ACTFieldType
                                Case FieldDataType.eVarcharMax
                                    returnstring = String.Concat(" CONVERT([VARCHAR](8000), [", TableAlias.Trim, "].[", sDataMember, "])")
                                Case 14
                                    returnstring = String.Concat(" CONVERT([VARBINARY](50), [", TableAlias.Trim, "].[", sDataMember, "])")
                                Case Else
                                    returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                            End Select
                        End If

                    Else

                        ' Outside ordering, the code checks whether ACTField's type exposes an
                        ' Alias property before reading it late-bound, so objects without one fall
                        ' back to the data member text.
                        If TypeDescriptor.GetProperties(ACTField)("Alias") Is Nothing Then
                            If sDataMember.ToUpper.StartsWith(TableAlias.ToUpper) Then
                                ' The alias prefix is removed to get the column name; "CONTACT
                                ' PHONE" becomes "[CONTACT].[PHONE]".
                                returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember.Substring(sDataMember.IndexOf(" ") + 1), "]")
                            Else
                                ' This is reached when the alias came from the entity manager and
                                ' the data member does not begin with it; the whole member text is
                                ' then used as the column name.
                                returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                            End If
                        Else
                            If ACTField.Alias Is Nothing Then
                                If sDataMember.ToUpper.StartsWith(TableAlias.ToUpper) Then
                                    returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember.Substring(sDataMember.IndexOf(" ") + 1), "]")
                                Else
                                    returnstring = String.Concat("[", TableAlias.Trim, "].[", sDataMember, "]")
                                End If
                            Else
                                ' A non-null Alias overrides the data member text as the column
                                ' name.
                                returnstring = String.Concat("[", TableAlias.Trim, "].[", ACTField.Alias, "]")
                            End If

                        End If

                    End If


            End Select

            Return returnstring

        Catch ex As Exception
            ' Any exception in the mapping is logged and the method falls through to an empty
            ' string.
            LogError.Write(ex, "ConvertDataMemberForOLEDB2")
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' There is no As clause, so the result is Object. It is the first column of the first row from
    ''' ExecuteScalar, or an empty string after a logged error. queryString is run exactly as given.
    ''' </summary>
    Public Shared Function GetTotalValue(HostFramework As ActFramework, queryString As String)

        ' Each call builds its own connection, so calls share no open connection state.
        Dim objOLEDB2Connection1 As New OleDbConnection(HostFramework.CurrentACTOLEDB2.ToString)

        Try


            Dim returnvalue As Object = Nothing

            Dim cmd As OleDbCommand = New OleDbCommand(queryString, objOLEDB2Connection1)


            objOLEDB2Connection1.Open()

            returnvalue = cmd.ExecuteScalar()


            ' The connection is closed before returning and again in Finally; closing an already
            ' closed OleDbConnection is allowed.
            objOLEDB2Connection1.Close()
            Return returnvalue

        Catch ex As Exception
            LogError.Write(ex, "SQLACT:GetTotalValue")

        Finally
            objOLEDB2Connection1.Close()

        End Try

        ' Reached only when the Try block threw, so callers must tell a real scalar apart from
        ' this empty string.
        Return String.Empty


    End Function

    ''' <summary>
    ''' Same flow as GetTotalValue, except that an unquoted CASE table name is quoted first.
    ''' </summary>
    Public Shared Function GetHighestValue(HostFramework As ActFramework, queryString As String)

        Dim objOLEDB2Connection1 As New OleDbConnection(HostFramework.CurrentACTOLEDB2.ToString)

        Try


            Dim returnvalue As Object = Nothing

            ' CASE is an SQL keyword, so a table named CASE must be quoted as an identifier for
            ' the query to parse. Both the test and Replace are case-sensitive, so only the exact
            ' uppercase text "FROM CASE ORDER BY" is rewritten, to "FROM "CASE" ORDER BY".
            If queryString.Contains("FROM CASE ORDER BY".ToUpper) Then
                queryString = queryString.Replace("FROM CASE ORDER BY", "FROM ""CASE"" ORDER BY")
            End If

            Dim cmd As OleDbCommand = New OleDbCommand(queryString, objOLEDB2Connection1)


            objOLEDB2Connection1.Open()

            ' ExecuteScalar returns Nothing when the query yields no rows and DBNull when the
            ' first value is null; both are passed back unchanged.
            returnvalue = cmd.ExecuteScalar()


            objOLEDB2Connection1.Close()
            Return returnvalue

        Catch ex As Exception
            LogError.Write(ex, "SQLACT:GetHighestValue")

        Finally
            objOLEDB2Connection1.Close()

        End Try

        ' Returned only after a logged exception; a successful run returns from inside the Try
        ' block.
        Return String.Empty


    End Function

End Class
