' Keeps calendar settings stored as Rules XML files in step with what the framework currently
' holds, and offers helpers and modal pickers that put contacts, groups and companies on
' activities. The resource, priority, user and team loaders read the file if it exists, add a row
' for each framework item with no matching row, drop rows that match no current item, then write
' the result back with its schema and reread it, so the returned Rules holds what was saved. The
' options and filters loaders only seed or create the file before that same write-and-reread step.
' Every loader logs any exception and returns a new, empty Rules instead of throwing. The activity
' helpers either add one entity at once or show a picker and hand back its selection, rethrowing
' any exception to the caller.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Data
Imports System.Threading
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Context
Imports Act.Framework.Teams
Imports Act.Framework.Referrals
Imports Act.Framework.Security
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Activities

Imports Act.UI
Imports act.UI.Core
Imports Act.UI.Core.Common
Imports Act.UI.Core.Referrals
Imports Act.UI.Contacts
Imports Act.UI.Companies
Imports Act.UI.Groups
Imports Act.UI.Activities

Imports Act.Win.Forms
Imports DevComponents.DotNetBar

Imports Act.Shared

Imports Janus.Windows.GridEX

Imports Microsoft.VisualBasic.PowerPacks

Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views

Imports Act.Shared.Collections

Partial Public Class Activities

#Region "Configuration"

    ''' <summary>
    ''' Rows are matched to resources by display name in Column2, and a match only has its Key
    ''' rewritten to that name. Each resource without a row gets two rows: a plain entry row (name,
    ''' enabled, SortID) and a formatting rule row whose Column2 is "Resources", with
    ''' ConditionOperator 8, Value1 set to the resource name and a back color taken from a fixed
    ''' table.
    ''' </summary>
    Public Shared Function LoadCalendarResourcesFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Rules
        Dim myRules As New Rules()
        Try

            ' With no file the table starts empty, so every resource takes the "not found" branch
            ' and gets new rows.
            If File.Exists(FileName) = True Then myRules.ReadXml(FileName)

            Dim blnFound As Boolean = False

            ' SortId advances for every resource, matched or not, so a new entry row's SortID is
            ' its position in GetResources: the third resource gets 2 even if the first two
            ' already had rows.
            Dim SortId As Integer = 0
            For Each res As ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources

                blnFound = False

                For Each row As DataRow In myRules.Tables(0).Rows

                    ' Column2 is read as Object, so this is a late-bound comparison against the
                    ' resource name.
                    If row("Column2") = res.Name Then
                        row("Key") = res.Name
                        ' AcceptChanges keeps the Key refresh from leaving the row marked as
                        ' modified.
                        row.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If

                Next

                If blnFound = False Then
                    Dim dNewRow As DataRow = myRules.Tables("Rules").NewRow()
                    dNewRow("Column2") = res.Name
                    dNewRow("isEnabled") = True
                    dNewRow("Key") = res.Name
                    dNewRow("SortID") = SortId
                    myRules.Tables("Rules").Rows.Add(dNewRow)

                    ' The second row added here describes formatting rather than an entry:
                    ' matching on value (FilterType "VALUE") with the resource name in Value1.
                    Dim objNewTable As DataTable = CType(myRules.Tables("Rules"), DataTable)
                    Dim objNewRow As DataRow

                    objNewRow = objNewTable.NewRow()
                    objNewRow("AllowMerge") = True
                    objNewRow("Column2") = "Resources"
                    objNewRow("ConditionOperator") = 8
                    objNewRow("isEnabled") = True
                    objNewRow("FormatStyle_Appearance") = "Empty"

                    ' Count already includes the entry row added just above, so the first resource
                    ' added to an empty table falls to Case 1, and once the table holds more than
                    ' 10 rows every further rule gets the Case Else color.
                    Select Case objNewTable.Rows.Count
                        Case 0
                            objNewRow("FormatStyle_BackColor") = "-3473462"
                        Case 1
                            objNewRow("FormatStyle_BackColor") = "-15904"
                        Case 2
                            objNewRow("FormatStyle_BackColor") = "-1114676"
                        Case 3
                            objNewRow("FormatStyle_BackColor") = "-1251073"
                        Case 4
                            objNewRow("FormatStyle_BackColor") = "-77875"
                        Case 5
                            objNewRow("FormatStyle_BackColor") = "-1710619"
                        Case 6
                            objNewRow("FormatStyle_BackColor") = "-16711681"
                        Case 7
                            objNewRow("FormatStyle_BackColor") = "-462154"
                        Case 8
                            objNewRow("FormatStyle_BackColor") = "-5678"
                        Case 9
                            objNewRow("FormatStyle_BackColor") = "-4605441"
                        Case 10
                            objNewRow("FormatStyle_BackColor") = "-4063295"
                        Case Else
                            objNewRow("FormatStyle_BackColor") = "-1"
                    End Select

                    ' The remaining fields give the rule fixed defaults: no gradient or blend, 8
                    ' point Arial with no styling, and empty date, numeric and string filters.
                    objNewRow("FormatStyle_BackColorGradient") = "0"
                    objNewRow("FormatStyle_BackgroundGradientMode") = 0
                    objNewRow("FormatStyle_Blend") = -1
                    objNewRow("FormatStyle_BlendGradient") = -1
                    objNewRow("FormatStyle_Font") = "Arial"
                    objNewRow("FormatStyle_FontSize") = 8
                    objNewRow("FormatStyle_FontBold") = False
                    objNewRow("FormatStyle_FontItalic") = False
                    objNewRow("FormatStyle_FontStrikeout") = False
                    objNewRow("FormatStyle_FontUnderline") = False
                    objNewRow("FormatStyle_ForeColor") = "-16777216"
                    objNewRow("Key") = res.Name
                    objNewRow("Value1") = res.Name
                    objNewRow("FilterType") = "VALUE"
                    objNewRow("FilterDateFrom") = 0
                    objNewRow("FilterDateTo") = 0
                    objNewRow("FilterNumeric") = 0
                    objNewRow("FilterString") = ""

                    objNewTable.Rows.Add(objNewRow)

                    ' Two rows were just added, so the count is not zero and the file is rewritten
                    ' after each new resource; rows added before a later failure are therefore
                    ' already on disk.
                    If myRules.Tables("Rules").Rows.Count <> 0 Then
                        myRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
                    End If

                End If

                SortId += 1

            Next

            ' Rows to drop are gathered first and removed afterwards, because removing inside the
            ' indexed loop would shift later rows down and skip some.
            Dim rowsToRemove As ArrayList = New ArrayList()

            Dim a As Integer
            ' On an empty table the range is 0 To -1 and the loop body never runs.
            For a = 0 To (myRules.Tables(0).Rows.Count - 1)
                blnFound = False

                Dim row As DataRow = myRules.Tables(0).Rows(a)
                ' GetResources is called again for each row, so the removal pass checks every row
                ' against the full resource list.
                For Each res As ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources
                    If row("Column2") = res.Name Then
                        blnFound = True
                        Exit For
                    End If
                Next

                If blnFound = False Then
                    rowsToRemove.Add(myRules.Tables(0).Rows(a))
                End If
            Next

            Dim i As Integer
            For i = 0 To (rowsToRemove.Count - 1)
                myRules.Tables(0).Rows.Remove(CType(rowsToRemove(i), DataRow))
            Next

            ' AcceptChanges commits the removals before the table is written.
            myRules.Tables(0).AcceptChanges()
            myRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' ReadXml adds rows to the tables already in memory, so the table is cleared first to
            ' avoid every row appearing twice.
            myRules.Tables("Rules").Rows.Clear()
            myRules.ReadXml(FileName)
            Return myRules

        Catch ex As Exception
            ' After logging, control falls through to return an empty Rules; whatever was already
            ' written to the file stays there.
            LogError.Write(ex, "LoadCalendarResourcesFromXML : " & FileName)
        End Try
        Return New Rules()
    End Function

    ''' <summary>
    ''' Rows are matched to priorities by name in Column2, and a match has its Key rewritten to the
    ''' priority Id. The priority list is fetched once and reused for the removal pass.
    ''' </summary>
    Public Shared Function LoadCalendarPrioritiesFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Rules
        Dim myRules As New Rules()
        Try

            If File.Exists(FileName) = True Then myRules.ReadXml(FileName)

            Dim blnFound As Boolean = False

            Dim priorities() As ActivityPriority = HostFramework.Activities.GetActivityPriorities(False)

            For Each pri As ActivityPriority In priorities

                blnFound = False

                For Each row As DataRow In myRules.Tables(0).Rows

                    If row("Column2") = pri.Name Then
                        row("Key") = pri.Id
                        row.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If

                Next

                ' Only new rows take IsActive and SortId from the framework; rows already in the
                ' file keep their stored isEnabled and SortID.
                If blnFound = False Then
                    Dim dNewRow As DataRow = myRules.Tables("Rules").NewRow()
                    dNewRow("Column2") = pri.Name
                    dNewRow("isEnabled") = pri.IsActive
                    dNewRow("Key") = pri.Id
                    dNewRow("SortID") = pri.SortId
                    myRules.Tables("Rules").Rows.Add(dNewRow)
                End If

            Next

            Dim rowsToRemove As ArrayList = New ArrayList()

            Dim a As Integer
            For a = 0 To (myRules.Tables(0).Rows.Count - 1)
                blnFound = False

                Dim row As DataRow = myRules.Tables(0).Rows(a)
                For Each pri As ActivityPriority In priorities
                    If row("Column2") = pri.Name Then
                        blnFound = True
                        Exit For
                    End If
                Next

                If blnFound = False Then
                    rowsToRemove.Add(myRules.Tables(0).Rows(a))
                End If
            Next

            Dim i As Integer
            For i = 0 To (rowsToRemove.Count - 1)
                myRules.Tables(0).Rows.Remove(CType(rowsToRemove(i), DataRow))
            Next

            myRules.Tables(0).AcceptChanges()
            myRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            myRules.Tables("Rules").Rows.Clear()
            myRules.ReadXml(FileName)
            Return myRules

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarPrioritiesFromXML : " & FileName)
        End Try
        Return New Rules()
    End Function

    ''' <summary>
    ''' A row matches a user when its Key equals either user.Key or user.ContactId as text; a
    ''' matched row then gets ContactId as its Key.
    ''' </summary>
    Public Shared Function LoadCalendarAvailUsersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Rules
        Dim myRules As New Rules()
        Try

            If File.Exists(FileName) = True Then myRules.ReadXml(FileName)

            Dim blnFound As Boolean = False

            ' New rows are numbered 1, 2, 3 in the order they are added in this call, whatever
            ' SortID values the rows already in the file carry.
            Dim sortId As Integer = 1

            For Each user As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers

                blnFound = False

                For Each row As DataRow In myRules.Tables(0).Rows

                    ' After a row keyed by user.Key has been rewritten to ContactId, later loads
                    ' match it through the second test.
                    If row("Key") = user.Key.ToString OrElse row("Key").ToString = user.ContactId.ToString Then
                        row("Key") = user.ContactId
                        row.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If

                Next

                If blnFound = False Then
                    Dim dNewRow As DataRow = myRules.Tables("Rules").NewRow()
                    dNewRow("Column2") = user.Name
                    ' A new user row starts enabled only when its name equals the current user's
                    ' display name, so usually just the current user's own row is switched on.
                    dNewRow("isEnabled") = (HostFramework.CurrentUser.DisplayName = user.Name)
                    dNewRow("Key") = user.ContactId
                    dNewRow("SortID") = sortId
                    myRules.Tables("Rules").Rows.Add(dNewRow)
                    sortId += 1
                End If

            Next

            Dim rowsToRemove As ArrayList = New ArrayList()

            Dim a As Integer
            For a = 0 To (myRules.Tables(0).Rows.Count - 1)
                blnFound = False

                Dim row As DataRow = myRules.Tables(0).Rows(a)
                For Each user As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                    ' The removal pass keeps a row that matches a current user by name in Column2
                    ' or by ContactId in Key.
                    If row("Column2") = user.Name OrElse row("Key").ToString = user.ContactId.ToString Then
                        blnFound = True
                        Exit For
                    End If
                Next

                If blnFound = False Then
                    rowsToRemove.Add(myRules.Tables(0).Rows(a))
                End If
            Next

            Dim i As Integer
            For i = 0 To (rowsToRemove.Count - 1)
                myRules.Tables(0).Rows.Remove(CType(rowsToRemove(i), DataRow))
            Next

            myRules.Tables(0).AcceptChanges()
            myRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            myRules.Tables("Rules").Rows.Clear()
            myRules.ReadXml(FileName)
            Return myRules

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarAvailUsersFromXML : " & FileName)
        End Try
        Return New Rules()

    End Function

    ''' <summary>
    ''' Team rows are matched by ID only; Column2 holds a label made of the name and roster size, so
    ''' a team named Sales with 3 members is shown as "Sales (3)".
    ''' </summary>
    Public Shared Function LoadCalendarAvailTeamsFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Rules
        Dim myRules As New Rules()
        Try

            If File.Exists(FileName) = True Then myRules.ReadXml(FileName)

            Dim blnFound As Boolean = False
            Dim sortId As Integer = 1

            For Each tm As Teams.Team In HostFramework.Teams.Teams

                blnFound = False

                For Each row As DataRow In myRules.Tables(0).Rows

                    ' Key is compared as text here and then stored back as the ID value.
                    If row("Key") = tm.ID.ToString Then
                        row("Key") = tm.ID
                        row.AcceptChanges()
                        blnFound = True
                        Exit For
                    End If

                Next

                If blnFound = False Then
                    Dim dNewRow As DataRow = myRules.Tables("Rules").NewRow()
                    dNewRow("Column2") = tm.Name & " (" & tm.Roster.Length.ToString() & ")"
                    ' A new team row starts enabled only when the team name equals the current
                    ' user's display name.
                    dNewRow("isEnabled") = (HostFramework.CurrentUser.DisplayName = tm.Name)
                    dNewRow("Key") = tm.ID
                    dNewRow("SortID") = sortId
                    myRules.Tables("Rules").Rows.Add(dNewRow)
                    ' As with users, sortId counts only the rows added during this call, starting
                    ' at 1.
                    sortId += 1
                End If

            Next

            Dim rowsToRemove As ArrayList = New ArrayList()

            Dim a As Integer
            For a = 0 To (myRules.Tables(0).Rows.Count - 1)
                blnFound = False

                Dim row As DataRow = myRules.Tables(0).Rows(a)
                For Each tm As Teams.Team In HostFramework.Teams.Teams
                    ' The removal pass compares the full label including the roster count, or
                    ' the team ID, so a team whose member count has changed keeps its row.
                    If row("Column2") = tm.Name & " (" & tm.Roster.Length.ToString() & ")" OrElse row("Key").ToString = tm.ID.ToString Then
                        blnFound = True
                        Exit For
                    End If
                Next

                If blnFound = False Then
                    rowsToRemove.Add(myRules.Tables(0).Rows(a))
                End If
            Next

            Dim i As Integer
            For i = 0 To (rowsToRemove.Count - 1)
                myRules.Tables(0).Rows.Remove(CType(rowsToRemove(i), DataRow))
            Next

            myRules.Tables(0).AcceptChanges()
            myRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            myRules.Tables("Rules").Rows.Clear()
            myRules.ReadXml(FileName)
            Return myRules

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarAvailTeamsFromXML : " & FileName)
        End Try
        Return New Rules()
    End Function


    ''' <summary>
    ''' Only when the file is missing does this seed five fixed option rows with SortID 1 to 5, and
    ''' of those only "Show Private" starts enabled. An existing file is taken as it stands, so
    ''' options are never added to it.
    ''' </summary>
    Public Shared Function LoadCalendarOptionsFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Rules
        Dim myRules As New Rules()
        Try

            If File.Exists(FileName) = True Then
                myRules.ReadXml(FileName)
            Else
                Dim dNewRow As DataRow = myRules.Tables("Rules").NewRow()
                dNewRow("Column2") = "Show Private"
                dNewRow("isEnabled") = True
                dNewRow("Key") = "Show Private"
                dNewRow("SortID") = 1
                myRules.Tables("Rules").Rows.Add(dNewRow)

                dNewRow = myRules.Tables("Rules").NewRow()
                dNewRow("Column2") = "Show Cleared Tasks"
                dNewRow("isEnabled") = False
                dNewRow("Key") = "Show Cleared Tasks"
                dNewRow("SortID") = 2
                myRules.Tables("Rules").Rows.Add(dNewRow)

                dNewRow = myRules.Tables("Rules").NewRow()
                dNewRow("Column2") = "Show Outlook Tasks"
                dNewRow("isEnabled") = False
                dNewRow("Key") = "Show Outlook Tasks"
                dNewRow("SortID") = 3
                myRules.Tables("Rules").Rows.Add(dNewRow)

                dNewRow = myRules.Tables("Rules").NewRow()
                dNewRow("Column2") = "Use ACT's Internal Color Rules"
                dNewRow("isEnabled") = False
                dNewRow("Key") = "Use ACT's Internal Color Rules"
                dNewRow("SortID") = 4
                myRules.Tables("Rules").Rows.Add(dNewRow)

                dNewRow = myRules.Tables("Rules").NewRow()
                dNewRow("Column2") = "Hide Timeless"
                dNewRow("isEnabled") = False
                dNewRow("Key") = "Hide Timeless"
                dNewRow("SortID") = 5
                myRules.Tables("Rules").Rows.Add(dNewRow)
            End If

            ' The file is written in both branches, so a seeded set lands on disk before it is
            ' read back.
            myRules.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ' Clearing before ReadXml stops the rows just written from being loaded a second time
            ' next to the ones in memory.
            myRules.Tables("Rules").Rows.Clear()

            myRules.ReadXml(FileName)

            Return myRules

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarOptionsFromXML : " & FileName)
        End Try
        Return New Rules()
    End Function

    ''' <summary>
    ''' Nothing is taken from the framework here: a missing file is created from an empty Rules, and
    ''' the file's rows are then read back as they are.
    ''' </summary>
    Public Shared Function LoadCalendarFiltersFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Rules

        Dim myRules As New Rules()

        Try

            ' blnLoadCalendars is always True, so the block below always runs and the final Return
            ' is reached only after an exception.
            Dim blnLoadCalendars As Boolean = True

            If blnLoadCalendars Then

                If File.Exists(FileName) = False Then

                    ' Writing the empty Rules with its schema gives ReadXml a file with the table
                    ' layout to read on first use.
                    myRules.WriteXml(FileName, XmlWriteMode.WriteSchema)

                End If

                myRules.Tables("Rules").Rows.Clear()

                myRules.ReadXml(FileName)

                Return myRules

            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarFiltersFromXML : " & FileName)
        End Try
        Return New Rules()
    End Function

#End Region

#Region "Activity Contacts"

    ''' <summary>
    ''' Adds the contact to the activity's contact collection and returns True; any exception is
    ''' passed on to the caller.
    ''' </summary>
    Public Shared Function AddContactToActivity(ByVal Activity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact) As Boolean
        Dim ecE As System.Exception
        Try

            Activity.ActivityContacts.Add(cContact)
            Return True

        Catch ex As Exception
            ecE = ex
            Throw ecE
        End Try
    End Function

#End Region

#Region "Contacts"

    ''' <summary>
    ''' Shows a contact picker listing all contacts sorted by last name then first name, with the
    ''' activity's current contacts passed in as the existing selection. It returns the picker's
    ''' selection on OK and Nothing on cancel; the activity itself is not changed here, so the
    ''' caller has to apply the returned list.
    ''' </summary>
    Public Shared Function AddContactsToActivity(ByRef HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList
        Dim ecE As System.Exception
        Try

            Dim clCL As ContactList = Nothing

            ' When Activity is Nothing, clCL stays Nothing and the picker opens with no existing
            ' selection.
            If (Not Activity Is Nothing) Then clCL = GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)

            Dim ContactListField As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)

            Dim ContactListField2 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            ' An upper bound of 1 gives a two-element array: index 0 sorts by last name, index 1
            ' by first name.
            Dim ContactSort As SortCriteria() = New SortCriteria(1) {}

            ContactSort(0) = New Act.Shared.Collections.SortCriteria(ContactListField, System.ComponentModel.ListSortDirection.Ascending)
            ContactSort(1) = New Act.Shared.Collections.SortCriteria(ContactListField2, System.ComponentModel.ListSortDirection.Ascending)


            ' The Using block disposes the dialog even when Return runs inside it, after the
            ' selection has been read.
            Using FormPicker As New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(ContactSort), clCL)

            AddHandler FormPicker.Activated, AddressOf oformPicker_Activated

            FormPicker.SelectedContactRequired = True

            FormPicker.Text = "Select Contacts"

            If FormPicker.ShowDialog() = DialogResult.OK Then
                Return FormPicker.SelectedContacts
            Else
                Return Nothing
            End If
            End Using

        Catch ex As Exception
            ecE = ex
            Throw ecE
        End Try
    End Function


#End Region

#Region "Groups"

    ''' <summary>
    ''' Builds the full ID list (the new group first, then every group already on the activity) and
    ''' replaces the activity's groups with the groups looked up by those IDs.
    ''' </summary>
    Public Shared Function AddGroupToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal cGroup As Group) As Boolean
        Dim ecE As System.Exception
        Try

            Dim mlGroups As ArrayList = New ArrayList()

            mlGroups.Add(cGroup.ID)

            For Each gp As Group In CType(Activity.GetGroups(), Act.Shared.Collections.DataList)

                mlGroups.Add(gp.ID)

            Next

            ' The upper bound is Count - 1, so the array has one slot per ID: one existing group
            ' plus the new one gives two slots, gids(0) and gids(1).
            Dim gids(mlGroups.Count - 1) As Guid
            Dim ss1 As Integer = 0
            Dim mlG2 As Object

            For Each mlG2 In mlGroups

                ' The ArrayList holds boxed values, so each element is converted back to Guid as
                ' it is copied.
                gids(ss1) = (mlG2)
                ss1 += 1

            Next

            Activity.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, gids))

            Return True

        Catch ex As Exception
            ecE = ex
            Throw ecE
        End Try
    End Function

    ''' <summary>
    ''' Opens the group and company selector set up for groups, with the activity's current groups
    ''' preselected, and returns the selected groups on OK or Nothing on cancel. The activity is not
    ''' updated here.
    ''' </summary>
    Public Shared Function AddGroupsToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Groups.GroupList
        Try

            Dim glG As Act.Framework.Groups.GroupList = Nothing

            If (Not Activity Is Nothing) Then

                glG = Activity.GetGroups()

            End If

            ' The dialog is disposed when the Using block ends, including when Return exits from
            ' inside it.
            Using gfpPicker As New frmSelectGroupCompany(HostFramework, CStr(4))

            gfpPicker.SelectedGroups = glG

            gfpPicker.SelectedEntityType = 1

            If gfpPicker.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Return gfpPicker.SelectedGroups

            Else

                Return Nothing

            End If
            End Using

        Catch ex As Exception

            Throw ex

        End Try
    End Function

#End Region

#Region "Companies"

    ''' <summary>
    ''' Works like AddGroupToActivity for companies: the new company's ID comes first, then the IDs
    ''' of the companies already on the activity, and the whole set replaces the activity's
    ''' companies.
    ''' </summary>
    Public Shared Function AddCompanyToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal cCompany As Act.Framework.Companies.Company) As Boolean
        Dim ecE As System.Exception
        Try

            Dim mlCompanies As ArrayList = New ArrayList()

            mlCompanies.Add(cCompany.ID)

            For Each gp As Act.Framework.Companies.Company In CType(Activity.GetCompanies(), Act.Shared.Collections.DataList)

                mlCompanies.Add(gp.ID)

            Next

            ' Sized from the list count, so the array has exactly one Guid per collected ID.
            Dim gids(mlCompanies.Count - 1) As Guid
            Dim ss1 As Integer = 0
            Dim mlG2 As Object

            For Each mlG2 In mlCompanies

                gids(ss1) = (mlG2)
                ss1 += 1

            Next

            Activity.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, gids))

            Return True

        Catch ex As Exception
            ecE = ex
            Throw ecE
        End Try
    End Function

    ''' <summary>
    ''' Same flow as AddGroupsToActivity, but the selector is set up for companies and returns
    ''' SelectedCompanies on OK or Nothing on cancel, without changing the activity.
    ''' </summary>
    Public Shared Function AddCompaniesToActivity(ByVal HostFramework As ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Companies.CompanyList

        Try

            Dim glG As Act.Framework.Companies.CompanyList = Nothing

            If (Not Activity Is Nothing) Then

                glG = Activity.GetCompanies()

            End If

            Using gfpPicker As New frmSelectGroupCompany(HostFramework, CStr(3))

            gfpPicker.SelectedCompanies = glG

            gfpPicker.SelectedEntityType = 0

            If gfpPicker.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Return gfpPicker.SelectedCompanies

            Else

                Return Nothing

            End If
            End Using


        Catch ex As Exception

            Throw ex

        End Try
    End Function

#End Region


End Class
