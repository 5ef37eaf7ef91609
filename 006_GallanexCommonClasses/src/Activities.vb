' Provides shared helpers around ACT activities. It loads embedded SQL scripts, checks for and
' installs the PRC_CLR_GET_ACTIVITIES stored procedure, opens contact pickers and finds an
' activity by its external ID. It also turns a list of activities into the contacts, groups,
' companies or opportunities linked to them or, in reverse, into every record not linked. The
' installer reads its script through GetSQLFile, whose cache is shared by every caller for the
' life of the process. The four linked-record helpers gather IDs from each activity into an array
' grown one slot at a time, then either resolve those IDs or subtract them from the full set.
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Campaigns
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.UI
Imports Act.Shared.ComponentModel
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Data.DataTableExtensions
Imports Act.UI.Contacts
Imports Act.Shared
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports System.Text
Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection

Partial Public Class Activities
    Public Shared lws_Gallanex As Boolean = False
    Public Shared lws_External_ripedev As Boolean = False 'Am I using the Ripedev Tables
    Public Shared Event EventAfterDelete As EventHandlerEntity
    Public Shared Event EventAfterReschedule As EventHandlerEntity
    Public Shared Event EventAfterReAssign As EventHandlerEntity
    Public Shared Event EventAfterChange As EventHandlerEntity
    Public Const UnAssignedResourceText As String = "(None)"

    ''' <summary>
    ''' Maps the name a caller asked for to the script text. Only successful reads are stored, so a
    ''' missing resource is searched for again on every call.
    ''' </summary>
    Private Shared _resourceCache As New Dictionary(Of String, String)()

    ''' <summary>
    ''' Returns the text of an embedded resource, matching first the exact name ignoring case and
    ''' then any name that ends with it. On failure it shows a message box and returns an empty
    ''' string rather than throwing.
    ''' </summary>
    Public Shared Function GetSQLFile(ByVal resourceName As String) As String

        Dim result As String = Nothing

        ' Check cache first
        If _resourceCache.TryGetValue(resourceName, result) Then
            ' Cache hits are keyed on the requested name, so "x.sql" and
            ' "Gallanex.Common.Classes.x.sql" are cached separately even when they resolve to the
            ' same resource.
            Return result
        End If

        ' Resources are read from the assembly that defines ACTUIToolkit, not from the calling
        ' assembly.
        Dim assembly As Assembly = GetType(ACTUIToolkit).Assembly
        Dim names() As String = assembly.GetManifestResourceNames()

        Dim actualName As String = Nothing
        For Each n In names
            If String.Equals(n, resourceName, StringComparison.OrdinalIgnoreCase) Then
                actualName = n
                Exit For
            End If
        Next

        If actualName Is Nothing Then
            For Each n In names
                ' Lets a short name such as "fixgetactivities.sql" resolve to
                ' "Gallanex.Common.Classes.fixgetactivities.sql". If several names share the
                ' suffix, the first in manifest order wins.
                If n.EndsWith(resourceName, StringComparison.OrdinalIgnoreCase) Then
                    actualName = n
                    Exit For
                End If
            Next
        End If

        If actualName Is Nothing Then

            ' Lists every embedded resource name so the user can see which names were available
            ' when the lookup failed.
            Dim sb As New StringBuilder()
            sb.AppendLine("Resource NOT FOUND: " & resourceName)
            sb.AppendLine()
            sb.AppendLine("Available resources:")

            For Each n In names
                sb.AppendLine(" - " & n)
            Next
            MessageBox.Show(sb.ToString(), "Resource Debug")
            Return ""
        End If

        Using stream As Stream = assembly.GetManifestResourceStream(actualName)

            If stream Is Nothing Then
                MessageBox.Show("Stream was NULL for: " & actualName)
                Return ""
            End If

            Using reader As New StreamReader(stream)

                Dim sql As String = reader.ReadToEnd()

                ' Stored under the requested name rather than actualName, matching the lookup at
                ' the top of the method.
                _resourceCache(resourceName) = sql

                Return sql
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns True when a procedure named PRC_CLR_GET_ACTIVITIES exists in the dbo schema of the
    ''' ACT database. The query yields 1 or 0, so the result is a plain comparison with 1.
    ''' </summary>
    Public Shared Function FIX_PRC_CLR_GET_ACTIVITIES_TEST(ByVal HostFramework As Act.Framework.ActFramework) As Boolean

        With New OleDb.OleDbConnectionStringBuilder(HostFramework.CurrentACTOLEDB2)

            ' Only the server and catalog are taken from the OLE DB string, and the connection
            ' authenticates as the current Windows user.
            Using objSqlConnection As New SqlClient.SqlConnection(
        String.Format("Data Source={0};Initial Catalog={1};Integrated Security=True;", .Item("Data Source"), .Item("Initial Catalog")))

                objSqlConnection.Open()

                Return CInt(New SqlClient.SqlCommand("
            SELECT IIF(EXISTS (
                SELECT 1 
                FROM sys.procedures 
                WHERE name = 'PRC_CLR_GET_ACTIVITIES'
                AND SCHEMA_NAME(schema_id) = 'dbo'
            ), 1, 0)
        ", objSqlConnection).ExecuteScalar()) = 1
            End Using
        End With


    End Function
    ''' <summary>
    ''' Installs PRC_CLR_GET_ACTIVITIES by running the embedded fixgetactivities.sql script batch by
    ''' batch, after checking it is absent and asking the user to confirm. Every outcome, including
    ''' errors, is reported by message box; nothing is returned or thrown to the caller.
    ''' </summary>
    Public Shared Sub FIX_PRC_CLR_GET_ACTIVITIES(ByVal HostFramework As Act.Framework.ActFramework)

        Try
            Dim cs As String = HostFramework.CurrentACTOLEDB2
            Dim builder As New OleDb.OleDbConnectionStringBuilder(cs)

            Dim server As String = builder("Data Source").ToString()
            Dim database As String = builder("Initial Catalog").ToString()

            Dim sqlCs As String = $"Data Source={server};Initial Catalog={database};Integrated Security=True;"
            Using sql As New SqlClient.SqlConnection(sqlCs)
                sql.Open()

                ' Unlike FIX_PRC_CLR_GET_ACTIVITIES_TEST this count ignores the schema, so a
                ' procedure of that name in any schema counts as present.
                Dim checkProcSql As String =
"
                SELECT COUNT(*) 
                FROM sys.procedures 
                WHERE name = 'PRC_CLR_GET_ACTIVITIES'
            "
                Using cmd As New SqlClient.SqlCommand(checkProcSql, sql)
                    ' A count above zero means the procedure already exists, and the method stops
                    ' after telling the user.
                    Dim exists As Integer = Convert.ToInt32(cmd.ExecuteScalar())

                    If exists > 0 Then
                        MessageBox.Show(
                      "✔ Activity procedure already exists." & vbCrLf &
                      "No action was taken.",
                      "Impact",
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Information)
                        Return
                    End If
                End Using

                Dim confirm As DialogResult =
                    MessageBox.Show(
                       "Impact needs to install a required ACT database component:" & vbCrLf & vbCrLf &
                       "Procedure: PRC_CLR_GET_ACTIVITIES" & vbCrLf & vbCrLf &
                       "This process will modify your ACT database structure." & vbCrLf &
                       "You should create a full backup before continuing." & vbCrLf & vbCrLf &
                       "Do you want to proceed?",
                       "Impact - Database Change Warning",
                       MessageBoxButtons.YesNo,
                       MessageBoxIcon.Exclamation)

                ' Any answer but Yes leaves the database untouched.
                If confirm <> DialogResult.Yes Then
                    Return
                End If

                Dim rawSql As String = Activities.GetSQLFile("Gallanex.Common.Classes.fixgetactivities.sql")
                ' The script refers to the target database as $(DBNAME), which is replaced
                ' textually with the catalog name from the connection string.
                rawSql = rawSql.Replace("$(DBNAME)", database)

                ' GO is a client-side separator that SqlCommand cannot run, so the script is split
                ' on lines holding only GO, in any case and with surrounding whitespace. For
                ' example "CREATE PROC ...\r\nGO\r\nGRANT ..." yields two batches.
                Dim batches = Text.RegularExpressions.Regex.Split(
rawSql, "(?im)^\s*GO\s*$")

                For Each batch In batches

                    ' Splitting leaves empty pieces before a leading GO or after a trailing one,
                    ' and these are skipped.
                    If String.IsNullOrWhiteSpace(batch) Then Continue For

                    Using cmd As New SqlClient.SqlCommand(batch, sql)
                        ' Zero means the batch runs with no time limit.
                        cmd.CommandTimeout = 0
                        Try
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            ' The failing batch text is included so the message shown by the outer
                            ' handler identifies where the script stopped. Batches already run are
                            ' not undone, since no transaction wraps them.
                            Throw New Exception(
                                "SQL batch failed:" & vbCrLf &
                                "----------------------------------------" & vbCrLf &
                                batch & vbCrLf &
                                "----------------------------------------" & vbCrLf &
                                ex.Message)
                        End Try
                    End Using

                Next


            End Using

            MessageBox.Show("Activity procedure installed successfully.",
                "Impact",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
                )

        Catch ex As Exception
            ' Catches connection, resource and batch errors alike and shows their message.
            MessageBox.Show("ERROR installing activity procedure:" & vbCrLf & vbCrLf &
                ex.Message,
                "Impact",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
                )
        End Try
    End Sub

    ''' <summary>
    ''' Shows a contact picker preselected with cContactList and returns the chosen contacts, or
    ''' Nothing when the user cancels. UseExtendedPickerFrom selects frmEntityPicker; otherwise the
    ''' ACT ContactPickerDialog is used over all contacts sorted by last name, then first name.
    ''' </summary>
    Public Shared Function GetContactsfromPicker(ByVal HostApplication As ACTApplication, ByVal HostFramework As ACTFramework, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal sEntityName As String, ByVal UseExtendedPickerFrom As Boolean, ByVal OpenPickerEmpty As Boolean, ByVal OpenPickerCompanyContacts As Boolean, ApplicationMode As ApplicationMode) As Act.Framework.Contacts.ContactList
        Try
            If UseExtendedPickerFrom Then
                ' The Using block disposes the form whether the user confirms or cancels.
                Using oformPicker As New frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CONTACT, sEntityName, Nothing, True, HostApplicationType.ACTExtended, False, ApplicationMode)
                oformPicker.SelectedContactList = cContactList
                If oformPicker.ShowDialog(HostApplication) = DialogResult.OK Then
                    Return oformPicker.SelectedContactList
                Else
                    Return Nothing
                End If
                End Using
            Else
                Dim pLastname As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
                Dim pFirstname As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
                Dim SortCriteriaPicker() As SortCriteria = {New SortCriteria(pLastname, System.ComponentModel.ListSortDirection.Ascending), New SortCriteria(pFirstname, System.ComponentModel.ListSortDirection.Ascending)}
                Dim oformPicker As Act.UI.Contacts.ContactPickerDialog = Nothing
                ' Both branches build the same dialog and attach the same Activated handler.
                If OpenPickerCompanyContacts Then

                    oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(SortCriteriaPicker), cContactList)


                    AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
                Else
                    oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(SortCriteriaPicker), cContactList)
                    AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
                End If

                oformPicker.SelectedContactRequired = True
                oformPicker.Text = "Select " & sEntityName
                Try
                    Dim pResult As DialogResult = oformPicker.ShowDialog()
                    If pResult = DialogResult.OK Then
                        Return oformPicker.SelectedContacts
                    ElseIf pResult = DialogResult.Abort Then
                        ' An Abort result reopens a fresh dialog once. This second dialog gets no
                        ' Activated handler, no custom title and no SelectedContactRequired
                        ' setting.
                        oformPicker.Dispose()
                        oformPicker = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(SortCriteriaPicker), cContactList)
                        If oformPicker.ShowDialog() = DialogResult.OK Then
                            Return oformPicker.SelectedContacts
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Finally
                    ' Disposes whichever dialog is current, so after an Abort the replacement is
                    ' disposed here while the first was disposed above.
                    oformPicker.Dispose()
                End Try

            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Finds the activity whose ExternalID column equals the given value by querying the ACTIVITY
    ''' table, then loads the full Activity through GetActivitiesByGuids. Returns Nothing when no
    ''' row matches.
    ''' </summary>
    Public Shared Function GetActivityByExternalID(ByVal HostFramework As Act.Framework.ActFramework, ByVal ExternalID As String) As Act.Framework.Activities.Activity
        Try
            ' Doubling single quotes keeps an ID such as O'Neil inside the string literal: it
            ' becomes 'O''Neil'.
            Dim sQuery As String = "SELECT * FROM ACTIVITY where ExternalID ='" & Replace(ExternalID, "'", "''") & "'"
            Dim QueryDataResult As System.Data.DataSet = SQL.getSQLDataSet(HostFramework, EntityDataMode.DataSetMode, sQuery)
            If Not QueryDataResult Is Nothing AndAlso QueryDataResult.Tables.Count > 0 AndAlso QueryDataResult.Tables(0).Rows.Count > 0 Then
                ' The first column of the first row is parsed as the activity's Guid. When several
                ' rows match, only the first is used.
                Dim uid As New Guid(QueryDataResult.Tables(0).Rows(0).Item(0).ToString)
                Dim guids(0) As System.Guid
                guids(0) = uid
                Dim Activities() As Activity = GetActivitiesByGuids(HostFramework, guids, False)
                Return Activities(0)
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns the contacts attached to the given activities or, with lReverseLookup, every contact
    ''' attached to none of them.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activityList As Act.Framework.Activities.ActivityList, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try

            ' Starts with one slot. When no activity has contacts, that slot stays Guid.Empty and
            ' is what gets looked up.
            Dim pcontactIds(0) As Guid
            Dim pPos As Integer = 0
            For Each poActivity As Act.Framework.Activities.Activity In activityList
                For Each cactivityContact As Act.Framework.Activities.ActivityContact In poActivity.ActivityContacts
                    ' The array grows by one per contact, and a contact on several activities is
                    ' added once per activity.
                    ReDim Preserve pcontactIds(pPos)
                    pcontactIds(pPos) = cactivityContact.Key
                    pPos += 1
                Next
            Next

            If Not lReverseLookup Then
                Return Contacts.GetContactListByIDs(HostFramework, Nothing, pcontactIds)
            Else

                'Get All Contacts
                Dim cAllContracts As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ' Upper bound is Count, giving Count + 1 slots, so every unmatched contact fits.
                ' Slots left unfilled stay Guid.Empty.
                Dim pcontactInverseIds(cAllContracts.Count) As Guid
                Dim pPosInverse As Integer = 0
                ' Each contact is compared with every collected key, so the cost is the number of
                ' contacts times the number of keys. For example, 1,000 contacts and 50 keys means
                ' up to 50,000 comparisons.
                For Each pcontact As Act.Framework.Contacts.Contact In cAllContracts
                    Dim pLookupFound As Boolean = False
                    For Each pLookup In pcontactIds
                        If CObj(pLookup) Is Nothing Then
                            Dim pEmptyGuid As Guid
                            pLookup = pEmptyGuid
                        End If

                        If pLookup = pcontact.ID Then
                            pLookupFound = True
                            Exit For
                        End If
                    Next
                    If pLookupFound = False Then
                        Try

                            pcontactInverseIds(pPosInverse) = pcontact.ID
                            pPosInverse += 1
                        Catch ex As Exception

                            Dim dd As String = "SS"
                        End Try
                    End If
                Next

                ' Uses the framework's own lookup, while the forward case goes through
                ' Contacts.GetContactListByIDs.
                Return HostFramework.Contacts.GetContactsByID(Nothing, pcontactInverseIds)

            End If

        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Returns the groups attached to the given activities or, with lReverseLookup, every group
    ''' attached to none of them, following the same ID-gathering pattern as GetContacts.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal activityList As Act.Framework.Activities.ActivityList, ByVal lReverseLookup As Boolean) As Act.Framework.Groups.GroupList
        Try
            Dim pGroupIds(0) As Guid
            Dim pPos As Integer = 0


            For Each poActivity As Act.Framework.Activities.Activity In activityList
                For Each cactivityGroup As Act.Framework.Groups.Group In poActivity.GetGroups
                    ReDim Preserve pGroupIds(pPos)
                    pGroupIds(pPos) = cactivityGroup.ID
                    pPos += 1
                Next
            Next

            If Not lReverseLookup Then
                Return Groups.GetGroupListByIDs(HostFramework, Nothing, pGroupIds)
            Else

                ' ArrayList.Contains compares boxed Guids with Equals, so matching is by value.
                Dim aList As New ArrayList
                aList.AddRange(pGroupIds)
                ' If every group is linked, nothing is added, and this one-slot array holding
                ' Guid.Empty is what gets resolved.
                Dim pGroupInverseIds(0) As Guid
                Dim pPosInverse As Integer = 0
                For Each pGroup As Act.Framework.Groups.Group In HostFramework.Groups.GetGroups(Nothing)
                    If Not aList.Contains(pGroup.ID) Then
                        ReDim Preserve pGroupInverseIds(pPosInverse)
                        pGroupInverseIds(pPosInverse) = pGroup.ID
                        pPosInverse += 1
                    End If
                Next

                Return Groups.GetGroupListByIDs(HostFramework, Nothing, pGroupInverseIds)

            End If

        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Same as GetGroups, but for the companies linked to the activities.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal activityList As Act.Framework.Activities.ActivityList, ByVal lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList
        Try
            Dim pCompanyIDs(0) As Guid
            Dim pPos As Integer = 0


            For Each poActivity As Act.Framework.Activities.Activity In activityList
                For Each _company As Act.Framework.Companies.Company In poActivity.GetCompanies
                    ReDim Preserve pCompanyIDs(pPos)
                    pCompanyIDs(pPos) = _company.ID
                    pPos += 1
                Next
            Next

            If Not lReverseLookup Then
                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, pCompanyIDs)
            Else

                Dim aList As New ArrayList
                aList.AddRange(pCompanyIDs)
                ' Holds the IDs of companies linked to no activity. It starts with one Guid.Empty
                ' slot, as in GetGroups.
                Dim pGroupInverseIds(0) As Guid
                Dim pPosInverse As Integer = 0
                ' Every company in the database is loaded and checked against the gathered IDs.
                For Each _company As Act.Framework.Companies.Company In HostFramework.Companies.GetCompanies(Nothing)
                    If Not aList.Contains(_company.ID) Then
                        ReDim Preserve pGroupInverseIds(pPosInverse)
                        pGroupInverseIds(pPosInverse) = _company.ID
                        pPosInverse += 1
                    End If
                Next

                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, pGroupInverseIds)

            End If

        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same pattern for opportunities, except that a failure while reading one activity's
    ''' opportunities is swallowed so the remaining activities are still processed.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As Act.Framework.ActFramework, ByVal activityList As Act.Framework.Activities.ActivityList, ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList
        Try
            Dim pOpportunityIDs(0) As Guid
            Dim pPos As Integer = 0

            For Each poActivity As Act.Framework.Activities.Activity In activityList
                ' IDs added before a failure stay in the array, and the rest of that activity's
                ' opportunities are skipped.
                Try
                    For Each _oppg As Act.Framework.Opportunities.Opportunity In poActivity.GetOpportunities
                        ReDim Preserve pOpportunityIDs(pPos)
                        pOpportunityIDs(pPos) = _oppg.ID
                        pPos += 1
                    Next
                Catch ex As Exception
                    Dim ss As String = ""
                End Try
            Next

            If Not lReverseLookup Then
                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, pOpportunityIDs)
            Else

                Dim aList As New ArrayList
                aList.AddRange(pOpportunityIDs)
                Dim pOpportunityInverseIds(0) As Guid
                Dim pPosInverse As Integer = 0
                ' Every opportunity in the database is loaded and checked against the gathered
                ' IDs.
                For Each _opp As Act.Framework.Opportunities.Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
                    If Not aList.Contains(_opp.ID) Then
                        ReDim Preserve pOpportunityInverseIds(pPosInverse)
                        pOpportunityInverseIds(pPosInverse) = _opp.ID
                        pPosInverse += 1
                    End If
                Next

                Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, pOpportunityInverseIds)

            End If
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
End Class
