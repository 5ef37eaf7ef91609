' Keeps the XML files behind the calendar's user, team, option and filter lists, and links
' contacts, groups and companies to activities. The user, team and option loaders read their file
' into a Rules data set when it exists and merge in or seed rows of its "Rules" table (label in
' Column2, a flag in isEnabled, an identifier in Key, an order in SortID). They then write the set
' back with its schema, clear the rows and read the file again, so the returned set matches what
' was saved. The filter loader only creates an empty file when none exists and reads it. On any
' error the loaders log and return an empty Rules, while the activity helpers pass exceptions on.
' Those helpers either change one activity directly or show a picker and return the choice, and
' the contact picker gets extra columns from its Activated handler.
Imports System, System.IO, System.IO.Path, System.Text
Imports System.Windows.Forms, System.ComponentModel
Imports System.Data, System.Data.SqlClient, System.Threading
Imports System.Collections, System.Collections.Specialized
Imports MSWord = Microsoft.Office.Interop.Word
Imports Act.Shared.Collections
Imports Act.Shared.Data
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.ExtendedProperties
Imports Act.Framework.Abstractions
Imports Act.Framework.Groups
Imports Act.Framework.Users
Imports Act.Framework.Companies
Imports Act.Framework.Activities
Imports Act.Framework.Activities.Filters
Imports Act.Framework.Activities.Attachments
Imports Act.Framework.Activities.Counters
Imports Act.Framework.ActivityAvailUsers
Imports Act.Framework.Teams
Imports Act.UI
Imports Act.UI.Contacts
Imports Act.UI.Groups
Imports Act.UI.Users
Imports Act.UI.Companies
Imports Act.UI.Activities
Imports Act.UI.Abstractions
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views
Partial Public Class Activities


    ''' <summary>
    ''' Brings the saved user list in line with the framework's available users: matched rows are
    ''' kept with Key set to the ContactId, unmatched users get new rows, and rows with no matching
    ''' user are dropped. On an exception the error is logged and an empty Rules is returned, so
    ''' callers never receive Nothing.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Gallanex.Common.GridEx.Rules
        Dim rTable As New Gallanex.Common.GridEx.Rules
        Try
            ' With no file the set starts empty, and every available user falls into the add
            ' branch below.
            If System.IO.File.Exists(FileName) = True Then
                rTable.ReadXml(FileName)
            End If
            'add availusers in current task
            Dim bAdded As Boolean = False
            Dim I As Integer
            Dim drow As DataRow
            ' New rows are numbered from 1 in the order the framework returns the users; rows
            ' loaded from the file keep the SortID they were saved with.
            Dim sortid As Integer = 1
            ' A saved row is matched by comparing its Key, as text, with the user's Key or
            ' ContactId. On a match the Key is overwritten with the ContactId.
            For Each AvailUser As AvailUser In HostFramework.Activities.GetAvailUsers
                bAdded = False
                For Each drow In rTable.Tables(0).Rows
                    If drow.Item("Key") = AvailUser.Key.ToString OrElse drow.Item("Key").ToString = AvailUser.ContactId.ToString Then
                        drow.Item("Key") = AvailUser.ContactId
                        ' Commits the rewritten Key on this row alone, so it is not left as a
                        ' pending change.
                        drow.AcceptChanges()
                        bAdded = True
                        Exit For
                    End If
                Next
                If bAdded = False Then
                    'Add Availuser
                    Dim newrow As DataRow = rTable.Tables("Rules").NewRow
                    newrow.Item("Column2") = AvailUser.Name
                    ' Only a row whose name equals the current user's display name starts enabled;
                    ' every other new row gets False.
                    newrow.Item("isEnabled") = (HostFramework.CurrentUser.DisplayName = AvailUser.Name)
                    newrow.Item("Key") = AvailUser.ContactId
                    newrow.Item("SortID") = sortid
                    rTable.Tables("Rules").Rows.Add(newrow)
                    sortid += 1
                End If
            Next
            'Delete not availuser anymore
            Dim bFound As Boolean
            ' Rows to drop are gathered first and removed after the index loop, because removing
            ' inside it would shrink Rows.Count and shift the indexes, skipping a row and running
            ' past the end.
            Dim arDeleted As New ArrayList
            For I = 0 To rTable.Tables(0).Rows.Count - 1
                bFound = False
                drow = rTable.Tables(0).Rows(I)
                For Each AvailUser As AvailUser In HostFramework.Activities.GetAvailUsers
                    ' Removal matches on the name in Column2 or on Key, so the row of a user
                    ' whose name changed is kept.
                    If drow.Item("Column2") = AvailUser.Name OrElse drow.Item("Key").ToString = AvailUser.ContactId.ToString Then
                        bFound = True
                        Exit For
                    End If
                Next
                If bFound = False Then
                    'delete
                    arDeleted.Add(rTable.Tables(0).Rows(I))
                End If
            Next
            Dim iDeleted As Integer
            For iDeleted = 0 To arDeleted.Count - 1
                rTable.Tables(0).Rows.Remove(arDeleted(iDeleted))
            Next
            ' All edits and removals are accepted before the table is saved.
            rTable.Tables(0).AcceptChanges()
            '***Write the file to XML and reload
            rTable.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' Clearing first keeps ReadXml from adding the saved rows to the ones still in memory,
            ' so the returned set holds only what the file contains, read back with the schema
            ' just written.
            rTable.Tables("Rules").Rows.Clear()
            rTable.ReadXml(FileName)
            Return rTable
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarAvailUsersFromXML : " & FileName)
        End Try
        ' Reached only after an exception was logged; a fresh, empty Rules replaces the partly
        ' merged one.
        Return New Gallanex.Common.GridEx.Rules
    End Function
    ''' <summary>
    ''' Same merge as for users, applied to teams. Rows are matched by team ID and removed when no
    ''' team has the same label or ID.
    ''' </summary>
    Public Shared Function LoadCalendarAvailTeamsFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Gallanex.Common.GridEx.Rules
        Dim rTable As New Gallanex.Common.GridEx.Rules
        Try
            If System.IO.File.Exists(FileName) = True Then
                rTable.ReadXml(FileName)
            End If
            'add teams
            Dim bAdded As Boolean = False
            Dim I As Integer
            Dim drow As DataRow
            Dim sortid As Integer = 1
            For Each oteam As Team In HostFramework.Teams.Teams
                bAdded = False
                For Each drow In rTable.Tables(0).Rows
                    ' The saved Key is compared as text with the ID, then set back to the ID
                    ' itself.
                    If drow.Item("Key") = oteam.ID.ToString Then
                        drow.Item("Key") = oteam.ID
                        drow.AcceptChanges()
                        bAdded = True
                        Exit For
                    End If
                Next
                If bAdded = False Then
                    'Add team
                    Dim newrow As DataRow = rTable.Tables("Rules").NewRow
                    ' The label carries the roster size: a team named Sales with 4 members is
                    ' shown as "Sales (4)".
                    newrow.Item("Column2") = oteam.Name & " (" & oteam.Roster.Length.ToString & ")"
                    ' A new team row starts enabled only when the team's name equals the current
                    ' user's display name.
                    newrow.Item("isEnabled") = (HostFramework.CurrentUser.DisplayName = oteam.Name)
                    newrow.Item("Key") = oteam.ID
                    newrow.Item("SortID") = sortid
                    rTable.Tables("Rules").Rows.Add(newrow)
                    sortid += 1
                End If
            Next
            'Delete teams that no longer exist
            Dim bFound As Boolean
            ' Rows are collected and removed after the loop, for the same index reason as in the
            ' user merge.
            Dim arDeleted As New ArrayList
            For I = 0 To rTable.Tables(0).Rows.Count - 1
                bFound = False
                drow = rTable.Tables(0).Rows(I)
                For Each oteam As Team In HostFramework.Teams.Teams
                    ' The label or the team ID is compared, so a team whose member count has
                    ' changed keeps its row.
                    If drow.Item("Column2") = oteam.Name & " (" & oteam.Roster.Length.ToString & ")" OrElse drow.Item("Key").ToString = oteam.ID.ToString Then
                        bFound = True
                        Exit For
                    End If
                Next
                If bFound = False Then
                    'delete
                    arDeleted.Add(rTable.Tables(0).Rows(I))
                End If
            Next
            Dim iDeleted As Integer
            For iDeleted = 0 To arDeleted.Count - 1
                rTable.Tables(0).Rows.Remove(arDeleted(iDeleted))
            Next
            rTable.Tables(0).AcceptChanges()
            '***Write the file to XML and reload
            rTable.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' Cleared before the reread so the returned rows are exactly those in the file.
            rTable.Tables("Rules").Rows.Clear()
            rTable.ReadXml(FileName)
            Return rTable
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarAvailTeamsFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Seeds five option rows when the file is missing, each keyed by its own label, with SortID 1
    ''' to 5 and only "Show Private" enabled. An existing file is read as is, with no rows added or
    ''' removed, and in both cases the set is written back with its schema and reread.
    ''' </summary>
    Public Shared Function LoadCalendarOptionsFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Gallanex.Common.GridEx.Rules
        Dim rTable As New Gallanex.Common.GridEx.Rules
        Try
            If System.IO.File.Exists(FileName) = True Then
                rTable.ReadXml(FileName)
            Else
                Dim newrow As DataRow = rTable.Tables("Rules").NewRow
                newrow.Item("Column2") = "Show Private"
                newrow.Item("isEnabled") = True
                newrow.Item("Key") = "Show Private"
                newrow.Item("SortID") = 1
                rTable.Tables("Rules").Rows.Add(newrow)

                newrow = rTable.Tables("Rules").NewRow
                newrow.Item("Column2") = "Show Cleared Tasks"
                newrow.Item("isEnabled") = False
                newrow.Item("Key") = "Show Cleared Tasks"
                newrow.Item("SortID") = 2
                rTable.Tables("Rules").Rows.Add(newrow)

                newrow = rTable.Tables("Rules").NewRow
                newrow.Item("Column2") = "Show Outlook Tasks"
                newrow.Item("isEnabled") = False
                newrow.Item("Key") = "Show Outlook Tasks"
                newrow.Item("SortID") = 3
                rTable.Tables("Rules").Rows.Add(newrow)

                newrow = rTable.Tables("Rules").NewRow
                newrow.Item("Column2") = "Use ACT's Internal Color Rules"
                newrow.Item("isEnabled") = False
                newrow.Item("Key") = "Use ACT's Internal Color Rules"
                newrow.Item("SortID") = 4
                rTable.Tables("Rules").Rows.Add(newrow)

                newrow = rTable.Tables("Rules").NewRow
                newrow.Item("Column2") = "Hide Timeless"
                newrow.Item("isEnabled") = False
                newrow.Item("Key") = "Hide Timeless"
                newrow.Item("SortID") = 5
                rTable.Tables("Rules").Rows.Add(newrow)

            End If
            '***Write the file to XML and reload
            rTable.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' Clearing before ReadXml keeps the seeded or loaded rows from being doubled by the
            ' reread.
            rTable.Tables("Rules").Rows.Clear()
            rTable.ReadXml(FileName)
            Return rTable
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarOptionsFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function
    ''' <summary>
    ''' When the file is missing, an empty Rules is written with its schema so the ReadXml below
    ''' always has a file. The returned set holds whatever filter rows the file contains, none on
    ''' first use.
    ''' </summary>
    Public Shared Function LoadCalendarFiltersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Gallanex.Common.GridEx.Rules
        Dim rTable As New Gallanex.Common.GridEx.Rules
        Try
            If System.IO.File.Exists(FileName) = False Then
                rTable.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If
            rTable.Tables("Rules").Rows.Clear()
            rTable.ReadXml(FileName)
            Return rTable
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarFiltersFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules
    End Function

    ''' <summary>
    ''' Adds one contact to the activity's contact list and returns True; any exception from the add
    ''' is passed on to the caller, so False is never returned.
    ''' </summary>
    Public Shared Function AddContactToActivity(ByVal Activity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact) As Boolean
        Try
            Activity.ActivityContacts.Add(cContact)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Shows the contact picker over all contacts and returns the chosen list on OK, or Nothing
    ''' otherwise. When an activity is given, its current contacts are passed in as the
    ''' preselection; with Nothing, the picker opens with no preselection.
    ''' </summary>
    Public Shared Function AddContactsToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList
        Try
            Dim SelectedContacts As Act.Framework.Contacts.ContactList = Nothing
            If Activity Is Nothing = False Then
                SelectedContacts = GetCurrentContacts(HostFramework, Activity.ActivityContacts, False)
            End If
            Dim LastNameFld As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim FirstNameFld As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' An upper bound of 1 makes a two-element array: last name first, then first name,
            ' both ascending.
            Dim SortCriteria() As Act.Shared.Collections.SortCriteria = New Act.Shared.Collections.SortCriteria(1) {}
            SortCriteria(0) = New Act.Shared.Collections.SortCriteria(LastNameFld, ListSortDirection.Ascending)
            SortCriteria(1) = New Act.Shared.Collections.SortCriteria(FirstNameFld, ListSortDirection.Ascending)

            Using cpicker As New Act.UI.Contacts.ContactPickerDialog(CommonPlugin.ACTAPP, HostFramework.Contacts.GetContacts(SortCriteria), SelectedContacts)
            ' The handler adds the business address, phone, e-mail and category columns when the
            ' dialog is first activated.
            AddHandler cpicker.Activated, AddressOf oformPicker_Activated
            cpicker.SelectedContactRequired = True
            cpicker.Text = "Select Contacts"

            ' Any result other than OK falls through to the Return Nothing below, and the Using
            ' block disposes the dialog on every path.
            If cpicker.ShowDialog = DialogResult.OK Then
                Return cpicker.SelectedContacts
            End If
            End Using
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces the activity's group set with the given group plus those already linked, all
    ''' fetched again by ID. For an activity in groups A and B, adding C builds the ID array [C, A,
    ''' B] and sets those three groups.
    ''' </summary>
    Public Shared Function AddGroupToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal cGroup As Act.Framework.Groups.Group) As Boolean
        Try
            Dim arGroups As New ArrayList
            arGroups.Add(cGroup.ID)
            For Each item As Act.Framework.Groups.Group In Activity.GetGroups()
                arGroups.Add(item.ID)
            Next
            ' Sized from the list count (upper bound Count - 1); each boxed ID is converted into
            ' the typed Guid array that GetGroupsByID takes.
            Dim sGroups(arGroups.Count - 1) As System.Guid
            Dim i As Integer = 0
            For Each id As Object In arGroups
                sGroups(i) = id
                i += 1
            Next
            Activity.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, sGroups))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Opens the selection form in group mode, preloaded with the activity's groups when an
    ''' activity is given, and returns the form's SelectedGroups on OK or Nothing otherwise.
    ''' </summary>
    Public Shared Function AddGroupsToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Groups.GroupList
        Try
            Dim SelectedGroups As Act.Framework.Groups.GroupList = Nothing
            If Activity Is Nothing = False Then
                SelectedGroups = Activity.GetGroups
            End If
            Using oForm As New frmSelectGroupCompany(HostFramework, CStr(4))
            oForm.SelectedGroups = SelectedGroups
            oForm.SelectedEntityType = frmSelectGroupCompany.EntityType.groups
            If oForm.ShowDialog = DialogResult.OK Then
                Return oForm.SelectedGroups
            End If
            End Using
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same union as AddGroupToActivity, for companies: the new company's ID first, then those
    ''' already linked, all passed to SetCompanies.
    ''' </summary>
    Public Shared Function AddCompanyToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal cCompany As Act.Framework.Companies.Company) As Boolean
        Try
            Dim arCompanies As New ArrayList
            arCompanies.Add(cCompany.ID)
            For Each item As Act.Framework.Companies.Company In Activity.GetCompanies
                arCompanies.Add(item.ID)
            Next
            Dim sCompanies(arCompanies.Count - 1) As System.Guid
            Dim i As Integer = 0
            For Each id As Object In arCompanies
                sCompanies(i) = id
                i += 1
            Next
            Activity.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, sCompanies))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same flow as AddGroupsToActivity with the form in company mode, preloaded with the
    ''' activity's companies.
    ''' </summary>
    Public Shared Function AddCompaniesToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Companies.CompanyList
        Try
            Dim SelectedCompanies As Act.Framework.Companies.CompanyList = Nothing
            If Activity Is Nothing = False Then
                SelectedCompanies = Activity.GetCompanies
            End If
            Using oForm As New frmSelectGroupCompany(HostFramework, CStr(3))
            oForm.SelectedCompanies = SelectedCompanies
            oForm.SelectedEntityType = frmSelectGroupCompany.EntityType.companies
            If oForm.ShowDialog = DialogResult.OK Then
                Return oForm.SelectedCompanies
            End If
            End Using
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs on the first Activated event of the contact picker only, then detaches. It finds the
    ''' grid named "listFromGrid" and adds the business address, phone, e-mail and category fields
    ''' to its contact list.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Detaching first keeps later activations, such as the picker regaining focus, from adding
        ' the same columns again.
        RemoveHandler DirectCast(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
        ' The grid is found by name and used late bound; its DataSource is cast to a ContactList
        ' for each column added.
        Dim listGrid As Object = ACTAPPFunctions.FindControlByName("listFromGrid", CType(sender, Control))
        ' Descriptors come from CommonPlugin.ACTFM, because the handler gets no framework
        ' argument. Each field is added only when a descriptor is returned, so a field the
        ' database lacks is skipped instead of adding Nothing.
        Dim fieldDescriptor As ContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
        fieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
        fieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
        fieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
        fieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
        fieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
        fieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
        fieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
        If fieldDescriptor Is Nothing = False Then
            CType(listGrid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
        End If
    End Sub
End Class
