' Shared helpers for contact records: adding a contact field through a dialog, counting the
' contacts a saved lookup file matches, writing a contact and its related rows to an XML file, and
' rebuilding a contact and its opportunities from such data. Serialize gathers each related set
' into one DataSet of named tables (USER, CONTACT, OPPORTUNITY, NOTE, HISTORY, ACTIVITY, COMPANY,
' GROUP and CUSTOM_ tables) and writes it with its schema. The restore methods each take one such
' table. RestoreOpportunity also takes the contact to link each opportunity to, such as the one
' RestoreContact returns.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.DAL
Imports Act.Framework.Database
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Act.UI.Core
Imports ACT.UI.Core.ApplicationControls
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports DevExpress.Utils.VisualEffects

Partial Public Class Contacts

#Region " ContactFieldAdd "
    ''' <summary>
    ''' Opens the field dialog for the contact table only when the user may change the database. On
    ''' OK the field schema is refreshed so the new field is known to the framework before its
    ''' descriptor is returned. Returns Nothing on cancel or when changes are refused, after telling
    ''' the user whether the database is a remote subscriber or the user lacks privileges.
    ''' </summary>
    Public Shared Function ContactFieldAdd(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldDescriptor As Act.Framework.Database.FieldDescriptor, ByVal DefaultFieldDataType As Act.Framework.Database.FieldDataType, ByVal DefaultFieldName As String) As Act.Framework.Database.FieldDescriptor
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Dim frmEntityFields As New frmSubEntityFieldsGallanex(HostFramework, Nothing, FieldDescriptor, DefaultFieldDataType, DefaultFieldName, ACTTableName.TBL_CONTACT)
                If frmEntityFields.ShowDialog() <> DialogResult.OK Then
                    Return Nothing
                Else
                    HostFramework.Fields.RefreshSchema()
                    Return frmEntityFields.FieldDescriptor
                End If
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return Nothing
            End If
        Catch ex As Exception
            ' Rethrows unchanged, so callers see the original exception and stack trace.
            Throw
        End Try
    End Function
#End Region

#Region "Queries"
    ''' <summary>
    ''' Loads lookup criteria saved in a file, runs them as a contact lookup and returns how many
    ''' contacts match. A result of 0 can mean there is no file, there are no matches, or an error
    ''' occurred and was logged.
    ''' </summary>
    Public Shared Function GetQueryCount(ByVal HostFramework As Act.Framework.ActFramework, ByVal filename As String) As Integer
        Try
            If File.Exists(filename) Then
                Dim Lookup As ContactLookup = Nothing
                Dim lstCriteria As Act.Framework.Lookups.Criteria()
                Dim fs As FileStream = New FileStream(filename, FileMode.Open)
                ' The stream is closed in Finally so the file is released even when the criteria
                ' cannot be read.
                Try
                    lstCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
                Finally
                    fs.Close()
                End Try
                Lookup = HostFramework.Lookups.LookupContactsReplace(lstCriteria, True, True)
                Dim lstContacts As Act.Framework.Contacts.ContactList = Lookup.GetContacts(Nothing)
                Return lstContacts.Count
            Else
                Return 0
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetQueryCount")
        End Try
        Return 0
    End Function
#End Region


#Region "Serialize/Restore"
    ''' <summary>
    ''' Builds a DataSet with one table per related set and writes it to deletedFilesFolderPath as
    ''' XML with schema. The current user's own contact row goes in as USER and the target contact
    ''' as CONTACT. Each related set is queried only when the framework reports at least one item,
    ''' and each has its own Try, so a failing set is logged while the rest are still saved.
    ''' </summary>
    Public Shared Sub Serialize(ByVal HostFramework As Act.Framework.ActFramework, ByVal contact As Contact, ByVal deletedFilesFolderPath As String)
        Try
            Dim ds As New DataSet
            Dim dt As DataTable
            dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "Select * from Contact where Contact.ContactID ='" & HostFramework.Contacts.GetMyRecord.ID.ToString & "'", "USER")
            ds.Tables.Add(dt)
            dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "Select * from Contact where Contact.ContactID ='" & contact.ID.ToString & "'", "CONTACT")
            ds.Tables.Add(dt)
            Try
                ' Count is converted to Boolean here: any nonzero count runs the query, and zero
                ' leaves the OPPORTUNITY table out of the DataSet.
                If HostFramework.Opportunities.GetOpportunitiesByContact(contact.ID).Count Then
                    ' Left joins keep opportunities that have no products. The query returns one
                    ' row per product line, ordered by opportunity ID so rows for the same
                    ' opportunity sit together.
                    dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "Select * FROM OPPORTUNITY LEFT JOIN OPPORTUNITY_PRODUCTSERVICE ON OPPORTUNITY.Opportunityid = " & _
                                                        " OPPORTUNITY_PRODUCTSERVICE.Opportunityid LEFT JOIN PRODUCT_SERVICE ON OPPORTUNITY_PRODUCTSERVICE.Productserviceid = " & _
                                                        "PRODUCT_SERVICE.Productserviceid WHERE OPPORTUNITY.ContactID ='" & contact.ID.ToString & _
                                                        "' ORDER BY OPPORTUNITY_PRODUCTSERVICE.Opportunityid", "OPPORTUNITY")
                    ds.Tables.Add(dt)
                End If
            Catch ex As Exception
                LogError.Write(ex, "Serialize:Opportunities")
            End Try
            Try
                If HostFramework.Notes.GetNotes(Nothing, contact).Count Then
                    dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "SELECT CONTACT_NOTE.*, NOTE.*  FROM CONTACT_NOTE, NOTE WHERE CONTACT_NOTE.NOTEID = " & _
                                                        "NOTE.NOTEID AND (CONTACT_NOTE.CONTACTID = '" & contact.ID.ToString & "')", "NOTE")
                    ds.Tables.Add(dt)
                End If
            Catch ex As Exception
                LogError.Write(ex, "Serialize:GetNotes")
            End Try
            Try
                If HostFramework.Histories.GetHistories(Nothing, contact).Count Then
                    dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "SELECT CONTACT_HISTORY.*, HISTORY.*  FROM CONTACT_HISTORY, HISTORY WHERE CONTACT_HISTORY.HISTORYID = " & _
                                                        "HISTORY.HISTORYID AND (CONTACT_HISTORY.CONTACTID = '" & contact.ID.ToString & "')", "HISTORY")
                    ds.Tables.Add(dt)
                End If
            Catch ex As Exception
                LogError.Write(ex, "Serialize:GetHistories")
            End Try
            Try
                If HostFramework.Activities.GetActivitiesForContact(contact).Count Then
                    dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "SELECT CONTACT_ACTIVITY.*, ACTIVITY.*  FROM CONTACT_ACTIVITY, ACTIVITY WHERE CONTACT_ACTIVITY.ACTIVITYID = " & _
                                                        "ACTIVITY.ACTIVITYID AND (CONTACT_ACTIVITY.CONTACTID = '" & contact.ID.ToString & "')", "ACTIVITY")
                    ds.Tables.Add(dt)
                End If
            Catch ex As Exception
                LogError.Write(ex, "Serialize:GetActivitiesForContact")
            End Try
            Try
                If HostFramework.Companies.GetCompaniesByStaticContact(contact).Count Then
                    ' Only the link rows (company ID, contact ID) are saved, not the company
                    ' records themselves.
                    dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "SELECT COMPANYID, CONTACTID FROM COMPANY_CONTACT WHERE (CONTACTID = '" & contact.ID.ToString & "')", "COMPANY")
                    ds.Tables.Add(dt)
                End If
            Catch ex As Exception
                LogError.Write(ex, "Serialize:GetCompaniesByStaticContact")
            End Try
            Try
                If HostFramework.Groups.GetGroupsByStaticContact(contact).Count Then
                    ' As with companies, only the group link rows are saved.
                    dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, "SELECT GROUPID, CONTACTID FROM GROUP_CONTACT WHERE (CONTACTID = '" & contact.ID.ToString & "')", "GROUP")
                    ds.Tables.Add(dt)
                End If
            Catch ex As Exception
                LogError.Write(ex, "Serialize:GetGroupsByStaticContact")
            End Try
            Try
                If HostFramework.Groups.GetGroupsByStaticContact(contact).Count Then
                End If
            Catch ex As Exception
                LogError.Write(ex, "Serialize:GetGroupsByStaticContact")
            End Try

            Try
                ' Each custom sub-entity is queried as a table named after it, joined to a
                ' CONTACT_ link table on matching ID columns, to pick this contact's rows. The
                ' rows are stored as a table named CUSTOM_ plus the entity name.
                Dim lstCustomEnt As CustomEntityDescriptor() = HostFramework.CustomEntities.GetCustomSubEntities
                For Each Entry As CustomEntityDescriptor In lstCustomEnt
                    Dim strSql As String = ""
                    Try
                        ' These four entities are left out of the export.
                        If Entry.Name <> "TOOLKITEXTENDED_OPPORTUN" And Entry.Name <> "GALLANEX_RELATION" And Entry.Name <> "TOOLKITEXTENDED_ACTIVITY" And Entry.Name <> "TOOLKITEXTENDED_ACTV" Then
                            strSql = "SELECT * FROM " & Entry.Name & " INNER JOIN CONTACT_" & Entry.Name & " ON " & _
                                Entry.Name & "." & Entry.Name & "ID = CONTACT_" & Entry.Name & "." & Entry.Name & "ID WHERE CONTACT_" & Entry.Name & ".CONTACTID = '" & contact.ID.ToString & "'"
                            dt = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, EntityDataMode.Managed, strSql, "CUSTOM_" & Entry.Name)
                            ds.Tables.Add(dt)
                        End If
                    Catch ex As Exception
                        ' A failure for one entity is logged with the entity's name, and the loop
                        ' moves on to the next entity.
                        LogError.Write(ex, "Serialize:Custom:" & Entry.Name)
                    End Try
                Next
            Catch ex As Exception
                LogError.Write(ex, "Serialize:Custom")
            End Try
            ' The folder path is joined by plain concatenation, so it must end with a separator.
            ' For a contact with full name X and company Y, the text passed to the strip call is
            ' "X (Y) [id]", and ".xml" is appended after stripping.
            Dim fileName As String = deletedFilesFolderPath & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(contact.FullName & " (" & contact.Company & ") " & "[" & contact.ID.ToString & "]") & ".xml"
            Try
                ' WriteSchema stores the column definitions with the data, so reading the file
                ' back gives the same tables and column types.
                ds.WriteXml(fileName, XmlWriteMode.WriteSchema)
            Catch ex As Exception
                LogError.Write(ex, "Serialize:WriteXml")
                ' A write failure is the only error in this method that is shown to the user; the
                ' others are only logged.
                MessageBox.Show("Error saving the deleted contact." & vbCr & vbCr & ex.Message)
            End Try
        Catch ex As Exception
            LogError.Write(ex, "Contact.Serialize")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new contact and copies values from the first row of tbl into each writable field
    ''' whose alias or display name equals a column name. Read-only fields, such as the ID, keep
    ''' their new values. A field that cannot be set is skipped silently, and this also happens for
    ''' every field when the table has no rows. Any other failure is logged and returns Nothing.
    ''' </summary>
    Public Shared Function RestoreContact(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal tbl As DataTable) As Contact
        Try
            Dim newContact As Contact = Nothing
            newContact = HostFramework.Contacts.CreateContact()
            Dim col As DataColumn
            For Each col In tbl.Columns
                For Each FieldDescriptor As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                    If col.ColumnName = FieldDescriptor.Alias Or col.ColumnName = FieldDescriptor.DisplayName Then
                        Try
                            If FieldDescriptor.IsReadOnly Then
                                ' Don't try to restore ReadOnly fields: ContactID or StaticGroups
                            Else
                                FieldDescriptor.SetValue(newContact, tbl.Rows(0).Item(col))
                            End If
                        Catch ex As Exception
                            Dim strName As String = ""
                        End Try
                    End If
                Next
            Next
            ' The contact is saved once, after all field values are set.
            newContact.Update()
            Return newContact
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Contact.RestoreContact")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Rebuilds opportunities from an OPPORTUNITY table like the one Serialize writes, where an
    ''' opportunity with several products spans several rows. Each row reuses an existing
    ''' opportunity with that ID, or else one already created in this call, or else a new one. This
    ''' way rows that share an ID give one opportunity. The contact is linked on every row, but
    ''' fields are copied only on the row that creates the opportunity.
    ''' </summary>
    Public Shared Sub RestoreOpportunity(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal tbl As DataTable, ByVal cContact As Contact)
        Try
            ' An empty table returns at once, without creating or linking anything.
            If tbl.Rows.Count = 0 Then
                Exit Sub
            Else
                Dim oOpportunity As Opportunity = Nothing
                Dim row As DataRow
                ' Keyed by the saved OPPORTUNITYID text, because newly created opportunities get
                ' new IDs and cannot be found again by the saved ID.
                Dim createdOpportunities As New Dictionary(Of String, Opportunity)
                For Each row In tbl.Rows
                    Dim bNeedToCreate As Boolean = False
                    oOpportunity = Nothing

                    ' An opportunity that is still in the database is reused, and its field values
                    ' are left as they are.
                    oOpportunity = Opportunities.GetOpportunityByGuid(HostFramework, row.Item("OPPORTUNITYID"))
                    If oOpportunity Is Nothing Then
                        createdOpportunities.TryGetValue(row.Item("OPPORTUNITYID").ToString, oOpportunity)
                    End If
                    If oOpportunity Is Nothing Then
                        bNeedToCreate = True
                        oOpportunity = HostApplication.ActFramework.Opportunities.CreateEntity()
                        createdOpportunities.Add(row.Item("OPPORTUNITYID").ToString, oOpportunity)
                    End If
                    ' Linking runs for every row, including repeated rows for the same
                    ' opportunity.
                    oOpportunity.UpdateContacts(New Guid() {cContact.ID}, Nothing)
                    If bNeedToCreate Then

                        ' Column values come from the current row, so a new opportunity takes its
                        ' fields from the first of its rows in table order.
                        For Each col As DataColumn In tbl.Columns
                            For Each FieldDescriptor As OpportunityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                                If col.ColumnName = FieldDescriptor.Alias Or col.ColumnName = FieldDescriptor.DisplayName Then
                                    Try
                                        If FieldDescriptor.IsReadOnly Then
                                            ' Don't try to restore ReadOnly fields
                                        Else
                                            FieldDescriptor.SetValue(oOpportunity, row.Item(col))
                                        End If
                                    Catch ex2 As Exception
                                        Dim strName As String = ""
                                    End Try
                                End If
                            Next
                            For Each FieldDescriptor As Object In HostFramework.Products.GetFieldDescriptors
                                If col.ColumnName = FieldDescriptor.Alias Or col.ColumnName = FieldDescriptor.DisplayName Then
                                    Try
                                        If FieldDescriptor.IsReadOnly Then
                                            ' Don't try to restore ReadOnly fields
                                        Else
                                            FieldDescriptor.SetValue(cContact, tbl.Rows(0).Item(col))
                                        End If
                                    Catch ex2 As Exception
                                        Dim strName As String = ""
                                    End Try
                                End If
                            Next
                        Next

                    End If

                    ' Saving happens after each row, so an opportunity spread across several rows
                    ' is saved once per row.
                    oOpportunity.Update()
                Next
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Contact.RestoreOpportunity")
        End Try
    End Sub
#End Region

End Class
