' Keeps calendar settings grids stored as XML files in step with the host framework's current
' users, teams and default options, and opens pickers that attach contacts, groups and companies
' to an activity. Each loader reads a Rules dataset from the file if it exists and merges in
' current data or defaults. It then drops rows that no longer match, writes the dataset back with
' its schema and re-reads it, so the returned object matches the saved file. The loaders log
' failures and return an empty Rules object, while the Add functions rethrow to their caller.
' AddContactsToActivity attaches oformPicker_Activated to its picker so that extra contact columns
' are added when the dialog is first shown.
Imports System.Data.OleDb
Imports System.IO
Imports Gallanex.Common.Classes.CaseFilters
Imports System.Linq
Imports sysWeb = System.Web
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Controls
Imports Act.Framework
Imports Act.Framework.Entities
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Progresswheels
Imports Act.Framework.Campaigns
Imports Act.Shared
Imports Act.Shared.Extensions
Imports Act.Shared.Helpers
Imports Act.Shared.Collections
Imports Act.Shared.ComponentModel
Imports Act.Shared.Progresswheels
Imports Act.Shared.StringValidators
Imports Act.Shared.Normalizers
Imports Act.UI.Composite
Imports Act.UI.EntityList
Imports Act.UI.Contacts
Imports Act.UI.Core
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Data
Imports System.Web.HttpUtility
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.ExportPackage

Partial Public Class Activities


    ''' <summary>
    ''' Merges the available calendar users into the Rules table in FileName and returns a copy
    ''' sorted by the Column2 name. A missing file leaves the table empty, so every user then gets a
    ''' new enabled row.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode) As Gallanex.Common.GridEx.Rules

        Dim rules As New Common.GridEx.Rules
        ' Column2 holds each user's display name and is also the sort column applied before
        ' returning.
        Const ACTAvailUserColumnHeader As String = "Column2"


        Try

            If File.Exists(FileName) Then
                rules.ReadXml(FileName)
            End If

            Dim found As Boolean = False
            Dim sRow As DataRow

            ' New rows are numbered from 1 on every call, whatever SortID values the file already
            ' holds; the teams loader instead continues after the highest stored value.
            Dim SortID As Integer = 1

            For Each oAvailUser As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers

                found = False

                For Each row As DataRow In rules.Tables(0).Rows
                    ' A row matches when its Key equals either the user's Key or ContactId, and
                    ' the Key is then rewritten to the ContactId, so after one save the matched
                    ' rows are keyed by ContactId.
                    If row.Item("Key") = oAvailUser.Key.ToString OrElse row.Item("Key").ToString = oAvailUser.ContactId.ToString Then
                        row.Item("Key") = oAvailUser.ContactId
                        ' Commits the rewritten Key so the row stays Unchanged; WriteXml below
                        ' saves current values in either state.
                        row.AcceptChanges()
                        found = True
                        Exit For
                    End If
                Next

                If Not found Then
                    sRow = rules.Tables("Rules").NewRow()
                    sRow(ACTAvailUserColumnHeader) = oAvailUser.Name
                    sRow("isEnabled") = True
                    sRow("Key") = oAvailUser.ContactId
                    sRow("SortID") = SortID
                    rules.Tables("Rules").Rows.Add(sRow)
                    SortID += 1
                End If
            Next

            'Now look for rules that no longer exist as availusers

            Dim drDeleteArray As New ArrayList

            ' Stale rows are found by matching the name in Column2 or the Key, so a row whose
            ' stored name differs from the user's current name is kept while its Key matches.
            For I As Integer = 0 To rules.Tables(0).Rows.Count - 1
                ' Second pass: each stored row, including the rows just added, is checked against
                ' the current user list.
                found = False
                sRow = rules.Tables(0).Rows(I)
                For Each oAvailUser As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers


                    If sRow(ACTAvailUserColumnHeader) = oAvailUser.Name OrElse sRow("Key").ToString = oAvailUser.ContactId.ToString Then
                        found = True
                        Exit For
                    End If

                Next
                If Not found Then
                    drDeleteArray.Add(rules.Tables(0).Rows(I))
                End If
            Next

            For I As Integer = 0 To drDeleteArray.Count - 1
                rules.Tables(0).Rows.Remove(drDeleteArray.Item(I))
            Next

            rules.Tables(0).AcceptChanges()
            ' Writing with the schema stores the column definitions, so the file reads back with
            ' the same columns even when it has no rows.
            rules.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ' Rows are cleared before the re-read so the file's rows replace, rather than join,
            ' the rows already in memory.
            rules.Tables("Rules").Rows.Clear()
            rules.ReadXml(FileName)

            rules.Tables("Rules").DefaultView.Sort = "Column2"
            ' ToTable copies the view's rows in sorted order, giving a table whose physical row
            ' order follows Column2.
            Dim dviewTable As DataTable = rules.Tables("Rules").DefaultView.ToTable()
            ' The unsorted tables are dropped, so the returned dataset holds only the sorted copy.
            rules.Tables.Clear()
            rules.Tables.Add(dviewTable)
            Return rules

        Catch ex As Exception
            ' After an error the partly built dataset is discarded, and the caller gets a fresh
            ' empty Rules object from the line below.
            LogError.Write(ex, "LoadCalendarAvailUsersFromXML : " & FileName)
        End Try

        Return New Gallanex.Common.GridEx.Rules

    End Function

    ''' <summary>
    ''' Merges the host's teams into the Rules table in FileName, keying rows by team ID and
    ''' labelling each as the team name followed by its roster count in parentheses. Rows whose
    ''' label no longer matches a current team are removed before the table is saved and read back.
    ''' Unlike the users loader, this one applies no sorting.
    ''' </summary>
    Public Shared Function LoadCalendarAvailTeamsFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Gallanex.Common.GridEx.Rules
        Dim rules As New Common.GridEx.Rules
        Const ACTTeamRosterColumnHeader As String = "Column2"

        Try

            If File.Exists(FileName) Then
                rules.ReadXml(FileName)
            End If

            Dim found As Boolean = False
            Dim sRow As DataRow

            ' New rows continue after the largest stored SortID; for example, stored values 1 and
            ' 4 make the next new team 5, and a file with no rows starts at 1.
            Dim SortID As Integer = 1
            For Each row As DataRow In rules.Tables(0).Rows
                ' Rows with a null SortID are skipped, so they do not affect numbering.
                If Not IsDBNull(row.Item("SortID")) AndAlso CInt(row.Item("SortID")) >= SortID Then SortID = CInt(row.Item("SortID")) + 1
            Next

            For Each oTeam As Act.Framework.Teams.Team In HostFramework.Teams.Teams

                found = False

                For Each row As DataRow In rules.Tables(0).Rows
                    ' The Key is compared with the team ID as text; on a match the label is
                    ' refreshed, so "Sales (3)" becomes "Sales (4)" once the roster grows to four.
                    If row.Item("Key") = oTeam.ID.ToString Then
                        row.Item("Key") = oTeam.ID
                        row.Item(ACTTeamRosterColumnHeader) = oTeam.Name & " (" & oTeam.Roster.Length.ToString & ")"
                        row.AcceptChanges()
                        found = True
                        Exit For
                    End If
                Next


                If Not found Then
                    sRow = rules.Tables("Rules").NewRow()
                    sRow(ACTTeamRosterColumnHeader) = oTeam.Name & " (" & oTeam.Roster.Length.ToString & ")"
                    ' A new team row starts enabled only when its name equals the current user's
                    ' display name; every other team is added disabled.
                    sRow("isEnabled") = HostFramework.CurrentUser.DisplayName = oTeam.Name
                    sRow("Key") = oTeam.ID
                    sRow("SortID") = SortID
                    rules.Tables("Rules").Rows.Add(sRow)
                    SortID += 1
                End If
            Next

            'Now look for rules that no longer exist as teams

            Dim drDeleteArray As New ArrayList

            ' This pass runs after the labels were refreshed, so a row still holding a label that
            ' no current team produces, such as one for a deleted team, is removed.
            For I As Integer = 0 To rules.Tables(0).Rows.Count - 1
                found = False
                sRow = rules.Tables(0).Rows(I)
                For Each oTeam As Act.Framework.Teams.Team In HostFramework.Teams.Teams

                    ' A row is kept only while its label equals "Name (count)"; rows matched by
                    ' ID above have just taken the current label.
                    If sRow(ACTTeamRosterColumnHeader) = oTeam.Name & " (" & oTeam.Roster.Length.ToString & ")" Then
                        found = True
                        Exit For
                    End If

                Next
                If Not found Then
                    drDeleteArray.Add(rules.Tables(0).Rows(I))
                End If
            Next

            ' Removal is deferred to this loop so the index-based scan above sees a stable row
            ' list.
            For I As Integer = 0 To drDeleteArray.Count - 1
                rules.Tables(0).Rows.Remove(drDeleteArray.Item(I))
            Next


            rules.Tables(0).AcceptChanges()
            rules.WriteXml(FileName, XmlWriteMode.WriteSchema)

            rules.Tables("Rules").Rows.Clear()
            rules.ReadXml(FileName)

            ' The rows come back in file order, which is the order they were read, followed by any
            ' new teams.
            Return rules

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarAvailTeamsFromXML : " & FileName)
        End Try

        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Loads the calendar option switches from FileName, first seeding five fixed options when the
    ''' file is missing, and saves the result back in both cases. Each seeded option uses its label
    ''' as its Key; only "Show Private" starts enabled.
    ''' </summary>
    Public Shared Function LoadCalendarOptionsFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Gallanex.Common.GridEx.Rules

        Dim rules As New Common.GridEx.Rules

        Try

            If File.Exists(FileName) Then
                rules.ReadXml(FileName)
            Else
                ' Seeding happens only for a missing file; an existing file is never topped up
                ' with options it lacks.
                Dim rulesRow As DataRow = rules.Tables("Rules").NewRow()
                rulesRow("Column2") = "Show Private"
                rulesRow("isEnabled") = True
                rulesRow("Key") = "Show Private"
                rulesRow("SortID") = 1
                rules.Tables("Rules").Rows.Add(rulesRow)

                rulesRow = rules.Tables("Rules").NewRow()
                rulesRow("Column2") = "Show Cleared Tasks"
                rulesRow("isEnabled") = False
                rulesRow("Key") = "Show Cleared Tasks"
                rulesRow("SortID") = 2
                rules.Tables("Rules").Rows.Add(rulesRow)

                rulesRow = rules.Tables("Rules").NewRow()
                rulesRow("Column2") = "Show Outlook Tasks"
                rulesRow("isEnabled") = False
                rulesRow("Key") = "Show Outlook Tasks"
                rulesRow("SortID") = 3
                rules.Tables("Rules").Rows.Add(rulesRow)

                rulesRow = rules.Tables("Rules").NewRow()
                rulesRow("Column2") = "Use ACT's Internal Color Rules"
                rulesRow("isEnabled") = False
                rulesRow("Key") = "Use ACT's Internal Color Rules"
                rulesRow("SortID") = 4
                rules.Tables("Rules").Rows.Add(rulesRow)

                rulesRow = rules.Tables("Rules").NewRow()
                rulesRow("Column2") = "Hide Timeless"
                rulesRow("isEnabled") = False
                rulesRow("Key") = "Hide Timeless"
                rulesRow("SortID") = 5
                rules.Tables("Rules").Rows.Add(rulesRow)


            End If

            ' Writing happens whether or not the file existed, so a file read above is saved again
            ' with its schema.
            rules.WriteXml(FileName, XmlWriteMode.WriteSchema)

            rules.Tables("Rules").Rows.Clear()
            ' Re-reading after clearing makes the returned rows exactly what was just saved.
            rules.ReadXml(FileName)

            Return rules

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarOptionsFromXML : " & FileName)
        End Try

        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Returns the calendar filter rules stored in FileName, first creating the file with an empty
    ''' Rules table and its schema when it does not exist.
    ''' </summary>
    Public Shared Function LoadCalendarFiltersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Gallanex.Common.GridEx.Rules

        Dim rules As New Common.GridEx.Rules

        Try

            Dim found As Boolean = True

            If Not File.Exists(FileName) Then
                rules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If

            rules.Tables("Rules").Rows.Clear()

            ' Reads either the empty file just written or the rules saved earlier; a read error is
            ' logged and an empty Rules object is returned.
            rules.ReadXml(FileName)

            Return rules
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarFiltersFromXML : " & FileName)
        End Try

        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Adds one contact to the activity's contact collection and returns True; any error is
    ''' rethrown to the caller instead of being turned into False.
    ''' </summary>
    Public Shared Function AddContactToActivity(ByVal Activity As Activity, ByVal cContact As Contact) As Boolean


        Try

            Activity.ActivityContacts.Add(cContact)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Shows a contact picker listing all contacts sorted by last name and then first name,
    ''' preselecting the activity's current contacts. It returns the picked contacts on OK and
    ''' Nothing otherwise, and does not change the activity itself. A Nothing activity shows the
    ''' picker with no preselection.
    ''' </summary>
    Public Shared Function AddContactsToActivity(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal Activity As Activity) As ContactList

        Try

            Dim currentContacts As ContactList = Nothing

            If Activity IsNot Nothing Then
                currentContacts = GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)
            End If

            Dim lastNameFD As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim firstNameFD As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' The last-name criterion comes first, so first names only order contacts that share a
            ' last name.
            Dim sortOrder() As SortCriteria = _
                    {New SortCriteria(lastNameFD, System.ComponentModel.ListSortDirection.Ascending), _
                    New SortCriteria(firstNameFD, System.ComponentModel.ListSortDirection.Ascending)}
            Dim contacts As ContactList = HostFramework.Contacts.GetContacts(sortOrder)

            Using oformPicker As New ContactPickerDialog(HostApplication, contacts, currentContacts)

            ' The handler detaches itself on its first successful run, so the extra columns are
            ' added once per dialog rather than on each activation.
            AddHandler oformPicker.Activated, AddressOf oformPicker_Activated

            oformPicker.SelectedContactRequired = True
            oformPicker.Text = "Select Contacts"


            If oformPicker.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return oformPicker.SelectedContacts
            End If
            End Using

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Links cGroup to the activity by building the ID list of cGroup plus every group already
    ''' linked, loading those groups, and passing the whole list to SetGroups so the existing groups
    ''' are sent along with the new one.
    ''' </summary>
    Public Shared Function AddGroupToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Activity, ByVal cGroup As Act.Framework.Groups.Group) As Boolean

        Try

            Dim guidList As New ArrayList
            guidList.Add(cGroup.ID)
            Dim oGroup As Act.Framework.Groups.Group

            For Each oGroup In Activity.GetGroups
                guidList.Add(oGroup.ID)
            Next


            ' The ArrayList holds boxed Guids, which are copied into a typed array; for example,
            ' one new group and two linked ones give an array of three with the new group at index
            ' 0.
            Dim oguidArray(guidList.Count - 1) As Guid
            Dim iCounter As Integer = 0

            For Each o As Object In guidList
                oguidArray(iCounter) = o
                iCounter += 1
            Next

            Dim group As Act.Framework.Groups.GroupList = HostFramework.Groups.GetGroupsByID(Nothing, oguidArray)

            Activity.SetGroups(group)


            Return True

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Opens the group selection dialog preselected with the activity's groups and returns the
    ''' selection on OK, or Nothing on cancel; the caller must apply the returned list.
    ''' </summary>
    Public Shared Function AddGroupsToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Activity) As Act.Framework.Groups.GroupList

        Try

            Dim currentGroups As Act.Framework.Groups.GroupList = Nothing

            If Activity IsNot Nothing Then
                currentGroups = Activity.GetGroups
            End If


            Using dialog As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, "Activity")
            dialog.SelectedGroups = currentGroups

            dialog.SelectedEntityType = Views.frmSelectGroupCompany.EntityType.Groups

            If dialog.ShowDialog() = DialogResult.OK Then
                Return dialog.SelectedGroups
            End If
            End Using

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Same approach as AddGroupToActivity for companies: cCompany's ID is placed first, the IDs
    ''' already linked follow, and the whole list is loaded and passed to SetCompanies.
    ''' </summary>
    Public Shared Function AddCompanyToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Activity, ByVal cCompany As Act.Framework.Companies.Company) As Boolean

        Try

            Dim guidList As New ArrayList
            guidList.Add(cCompany.ID)
            Dim oCompany As Act.Framework.Companies.Company
            For Each oCompany In Activity.GetCompanies
                guidList.Add(oCompany.ID)
            Next

            ' Sized to the number of collected IDs, so an activity with no linked companies yields
            ' a one-element array holding only cCompany.
            Dim oguidArray(guidList.Count - 1) As Guid
            Dim iCounter As Integer = 0

            For Each o As Object In guidList
                oguidArray(iCounter) = o
                iCounter += 1
            Next

            Activity.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, oguidArray))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Opens the same selection dialog in company mode, preselected with the activity's companies,
    ''' and returns the selection on OK or Nothing on cancel without changing the activity.
    ''' </summary>
    Public Shared Function AddCompaniesToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Activity) As Act.Framework.Companies.CompanyList

        Try

            Dim currentCompanies As Act.Framework.Companies.CompanyList = Nothing

            If Activity IsNot Nothing Then
                currentCompanies = Activity.GetCompanies
            End If


            Using dialog As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, "Activity")
            dialog.SelectedCompanies = currentCompanies

            dialog.SelectedEntityType = Views.frmSelectGroupCompany.EntityType.Companies

            If dialog.ShowDialog() = DialogResult.OK Then
                Return dialog.SelectedCompanies
            End If
            End Using

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' On the contact picker's first activation, adds business address, phone, email and category
    ''' columns to the picker's contact list. It does nothing when CommonPlugin.ACTFM is Nothing;
    ''' the handler then stays attached and tries again on the next activation.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If CommonPlugin.ACTFM IsNot Nothing Then
                ' Detaching happens before the columns are added, so a later activation cannot add
                ' the same descriptors twice.
                RemoveHandler DirectCast(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
                Dim HostFramework As ActFramework = CommonPlugin.ACTFM
                ' The control named listFromGrid inside the dialog must have a ContactList as its
                ' DataSource; any other type makes the casts below fail and the error is rethrown.
                With ACTAPPFunctions.FindControlByName("listFromGrid", sender)
                    Dim fdNew As ContactFieldDescriptor
                    ' Each descriptor is looked up separately and added only if found, so a field
                    ' missing from the database just leaves out that column.
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                    fdNew = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                    If fdNew IsNot Nothing Then DirectCast(.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fdNew)
                End With
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
