' Shared helpers for Act! activities and the Janus GridEX grids that list them. GetActivityByGuid
' fetches one activity by ID and prefers the copy whose accessor matches a given contact.
' SyncColumnForCustomFields, SyncColumnsInGridex and the two Sync*TableWithGridEx methods keep
' three sets of columns in step: grid columns, the "Contacts" and "Tasks" DataTables that feed the
' grid, and the "HISTORY" columns. Columns the grid adds with the FLD_CUSTOM tag are later
' mirrored as String columns. The rest of the file opens an activity's contacts, detects rows
' marked "EventDate:", and moves an activity to a new day while keeping its time and length. No
' state is shared, and every method works only through its parameters.
Imports System.ComponentModel

Imports Act.Framework
Imports Act.Framework.Actions
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Filters
Imports Act.Framework.Histories
Imports Act.Framework.Users
Imports Act.UI

Imports bcParser.NET

Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo

Imports Gallanex.Common
Imports Gallanex.Common.Controls
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Forms
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.UI.Designer
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Classes.UI

Partial Public Class Activities


#Region "Flaged To Review"

    ''' <summary>
    ''' Looks up a single activity by ID within the visible date window, with EntityStatus equal to
    ''' 0. If several entries match, the one whose AccessorId equals cUser's ID wins. Otherwise the
    ''' earliest by OccurTime is returned, and Nothing if there is no match. cUser is read only when
    ''' the list is non-empty.
    ''' </summary>
    Public Shared Function GetActivityByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityID As Guid, ByVal cUser As Act.Framework.Contacts.Contact, ByVal VisibleStartDate As Date, ByVal VisibleEndDate As Date) As Activity
        Try
            Dim sortCriteria As ActivitySortCriteria
            Dim filterCriteria As IActivityFilterCriteria()
            Dim filterc1 As ActivityInFilterCriteria
            Dim filterc2 As ActivityComparisonFilterCriteria
            Dim idList As System.Collections.ArrayList
            Dim cActivityList As ActivityList
            Dim objActvity As Activity
            ' Sorting ascending on OccurTime makes the fallback to the first element pick the
            ' earliest occurrence.
            sortCriteria = New ActivitySortCriteria(New ActivityFieldDescriptor(ActivityField.OccurTime), ListSortDirection.Ascending)

            idList = New System.Collections.ArrayList
            ' "New Guid(0) {}" declares an upper bound of 0, which gives a one-element array to
            ' hold the single ID.
            Dim aIDs() As Guid = New Guid(0) {}
            aIDs(0) = ActivityID
            filterc1 = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.ID), aIDs)
            idList.Add(filterc1)
            ' Both criteria go into one array and are passed together to GetActivityList.
            filterc2 = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.EntityStatus), ComparisonFilterCriteria.Operation.EqualTo, 0)
            idList.Add(filterc2)
            ' ReDim to Count - 1 gives an array exactly as long as the ArrayList (two here), so
            ' CopyTo fills it with no empty slot.
            ReDim filterCriteria(idList.Count - 1)

            idList.CopyTo(filterCriteria)
            cActivityList = HostFramework.Activities.GetActivityList(sortCriteria, filterCriteria, VisibleStartDate, VisibleEndDate)

            If cActivityList.Count <> 0 Then
                For Each objActvity In cActivityList
                    ' The IDs are compared as strings, so two Guids with the same value always
                    ' match, because both use the same default format.
                    If objActvity.AccessorId.ToString() = cUser.ID.ToString() Then
                        Return objActvity
                    End If
                Next
                ' No entry belongs to cUser, so the earliest matching entry is used instead.
                Return cActivityList(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Activity Form"


    ''' <summary>
    ''' Ensures the root table has a column for each of Groups, Companies, Opportunities,
    ''' Activities, Histories and Notes. Existing columns are matched on DataMember without regard
    ''' to case. Missing ones are added hidden but offered in the field chooser. They are tagged
    ''' FLD_CUSTOM, and the table-sync methods turn that tag into a String DataTable column. A
    ''' second call adds nothing new.
    ''' </summary>
    Public Shared Sub SyncColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try

            Dim pExistsForGroups As Boolean = False
            Dim pExistsForCompanies As Boolean = False
            Dim pExistsForOpportunities As Boolean = False

            Dim pExistsForActivities As Boolean = False
            Dim pExistsForHistories As Boolean = False
            Dim pExistsForNotes As Boolean = False
            Dim cTableColumn As GridEXColumn
            For Each cTableColumn In mGrid.RootTable.Columns
                ' Upper-casing both sides means an existing "groups" or "GROUPS" column counts as
                ' present, so no duplicate is added.
                If cTableColumn.DataMember.ToUpper() = "Groups".ToUpper() Then
                    pExistsForGroups = True
                End If

                If cTableColumn.DataMember.ToUpper() = "Companies".ToUpper() Then
                    pExistsForCompanies = True
                End If

                If cTableColumn.DataMember.ToUpper() = "Opportunities".ToUpper() Then
                    pExistsForOpportunities = True
                End If

                If cTableColumn.DataMember.ToUpper() = "Activities".ToUpper() Then
                    pExistsForActivities = True
                End If

                If cTableColumn.DataMember.ToUpper() = "Histories".ToUpper() Then
                    pExistsForHistories = True
                End If

                If cTableColumn.DataMember.ToUpper() = "Notes".ToUpper() Then
                    pExistsForNotes = True
                End If
            Next
            Dim mColumn As GridEXColumn
            ' Each added column uses the same string for Caption, DataMember and Key, so later
            ' lookups by key or by data member both find it.
            If Not pExistsForGroups Then
                mColumn = New GridEXColumn
                mColumn.Caption = "Groups"
                mColumn.DataMember = "Groups"
                mColumn.Key = "Groups"
                mColumn.Tag = "FLD_CUSTOM"
                mColumn.ShowInFieldChooser = True
                mColumn.Visible = False
                mGrid.RootTable.Columns.Add(mColumn)
            End If
            If Not pExistsForCompanies Then
                mColumn = New GridEXColumn
                mColumn.Caption = "Companies"
                mColumn.DataMember = "Companies"
                mColumn.Key = "Companies"
                mColumn.Tag = "FLD_CUSTOM"
                mColumn.ShowInFieldChooser = True
                mColumn.Visible = False
                mGrid.RootTable.Columns.Add(mColumn)
            End If
            If Not pExistsForOpportunities Then
                mColumn = New GridEXColumn
                mColumn.Caption = "Opportunities"
                mColumn.DataMember = "Opportunities"
                mColumn.Key = "Opportunities"
                mColumn.Tag = "FLD_CUSTOM"
                mColumn.ShowInFieldChooser = True
                ' Opportunities is the only added column that allows up to five lines of text per
                ' cell.
                mColumn.MaxLines = 5
                mColumn.Visible = False
                mGrid.RootTable.Columns.Add(mColumn)
            End If

            If Not pExistsForActivities Then
                mColumn = New GridEXColumn
                mColumn.Caption = "Activities"
                mColumn.DataMember = "Activities"
                mColumn.Key = "Activities"
                mColumn.Tag = "FLD_CUSTOM"
                mColumn.ShowInFieldChooser = True
                mColumn.Visible = False
                mGrid.RootTable.Columns.Add(mColumn)
            End If

            If Not pExistsForHistories Then
                mColumn = New GridEXColumn
                mColumn.Caption = "Histories"
                mColumn.DataMember = "Histories"
                mColumn.Key = "Histories"
                mColumn.Tag = "FLD_CUSTOM"
                mColumn.ShowInFieldChooser = True
                mColumn.Visible = False
                mGrid.RootTable.Columns.Add(mColumn)
            End If

            If Not pExistsForNotes Then
                mColumn = New GridEXColumn
                mColumn.Caption = "Notes"
                mColumn.DataMember = "Notes"
                mColumn.Key = "Notes"
                mColumn.Tag = "FLD_CUSTOM"
                mColumn.ShowInFieldChooser = True
                mColumn.Visible = False
                mGrid.RootTable.Columns.Add(mColumn)
            End If

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Returns True when a root-table column with exactly this DataMember exists, first trying to
    ''' restore a missing one through SyncColumnForCustomFields. Only the six names that method
    ''' knows can be restored, so any other missing member returns False.
    ''' </summary>
    Public Shared Function SyncColumnsInGridex(ByVal sColumnDataMember As String, ByVal mGrid As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            Dim pExists As Boolean = False
            Dim cTableColumn As GridEXColumn
            Dim columnSynched As Boolean = False
            ''check if it already exists
            For Each cTableColumn In mGrid.RootTable.Columns
                ' This comparison is case-sensitive, unlike SyncColumnForCustomFields. For
                ' example, "groups" next to an existing "Groups" column fails here, nothing is
                ' added there, and the second search fails too, so the result is False.
                If cTableColumn.DataMember = sColumnDataMember Then
                    pExists = True
                    Exit For
                End If
            Next
            ''This mean this is a deleted colum
            ''So we will add it
            ''even if it has been deleted.
            If pExists = False Then
                ''recreate the column
                columnSynched = True
                ' After the restore, the columns are searched again, so the result reflects what
                ' is really in the grid and not just that a restore was attempted.
                SyncColumnForCustomFields(mGrid)
                For Each cTableColumn In mGrid.RootTable.Columns
                    If cTableColumn.DataMember = sColumnDataMember Then
                        pExists = True
                        Exit For
                    End If
                Next
            End If
            Return pExists
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Adds columns to the DataSet's "Contacts" table for each column of the grid's first child
    ''' table that is visible or named in sDataMembers. The column type depends on the Tag. The
    ''' method does nothing when the grid has no child tables, and it expects a "Contacts" table to
    ''' exist.
    ''' </summary>
    Public Shared Sub SyncContactsTableWithGridEx(ByVal HostFramework As Act.Framework.ActFramework, ByVal m_gridEx As Janus.Windows.GridEX.GridEX, ByVal dsTasks As DataSet, ByVal sDataMembers As String)
        Try
            If m_gridEx.RootTable.ChildTables.Count <> 0 Then
                Dim cColumn As Janus.Windows.GridEX.GridEXColumn
                For Each cColumn In m_gridEx.RootTable.ChildTables(0).Columns
                    ' sDataMembers is searched as plain text, so a member matches if it appears
                    ' anywhere inside it. For example, "Name" matches a list containing "Company
                    ' Name", and an empty DataMember always matches because IndexOf returns 0.
                    If ((cColumn.Visible) Or (sDataMembers.IndexOf(cColumn.DataMember) > -1)) Then
                        ' Tag holds an Object, so columns with no tag or any other tag match no
                        ' Case and get no DataTable column.
                        Select Case cColumn.Tag
                            Case "FLD_CUSTOM"
                                If dsTasks.Tables("Contacts").Columns.Item(cColumn.DataMember) Is Nothing Then
                                    dsTasks.Tables("Contacts").Columns.Add(cColumn.DataMember, System.Type.GetType("System.String"))
                                End If
                            Case "WEB_SERVICE"
                                If dsTasks.Tables("Contacts").Columns.Item(cColumn.DataMember) Is Nothing Then
                                    dsTasks.Tables("Contacts").Columns.Add(cColumn.DataMember, System.Type.GetType("System.String"))
                                End If

                            ' Contact fields are resolved by data member, and columns with no
                            ' matching descriptor are skipped.
                            Case "TBL_CONTACT"
                                'check in the contact fields names
                                Dim oContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _
                                Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)

                                If oContactFieldDescriptor IsNot Nothing Then
                                    If dsTasks.Tables("Contacts").Columns.Item(cColumn.DataMember) Is Nothing Then

                                        If dsTasks.Tables("Contacts").Columns.Item(cColumn.DataMember) Is Nothing Then
                                            dsTasks.Tables("Contacts").Columns.Add(cColumn.DataMember, _
                                            If(System.Type.GetType(oContactFieldDescriptor.PropertyType.FullName), System.Type.GetType("System.Object")))

                                        End If
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


''' <summary>
''' Brings the DataSet's "Tasks" table in line with the root-table columns that are visible or named
''' in sDataMembers. It then adds a fixed set of "HISTORY" columns and one "HISTORY &lt;name&gt;"
''' column for each history field descriptor. Every column is added only if absent, so repeated
''' calls are harmless.
''' </summary>
Public Shared Sub SyncTasksTableWithGridEx(ByVal HostFramework As Act.Framework.ActFramework, ByVal m_gridEx As Janus.Windows.GridEX.GridEX, ByVal dsTasks As DataSet, ByVal sDataMembers As String)
    Try
        Dim cColumn As Janus.Windows.GridEX.GridEXColumn
        For Each cColumn In m_gridEx.RootTable.Columns
            'is the column visisble in the grid?


            If cColumn.Tag Is Nothing Then cColumn.Tag = String.Empty

            If ((cColumn.Visible) Or (sDataMembers.IndexOf(cColumn.DataMember) > -1)) Then
                Dim sTag As String = (cColumn.Tag.ToString)
                Select Case sTag

                    Case "FLD_CUSTOM"
                        If dsTasks.Tables("Tasks").Columns.Item(cColumn.DataMember) Is Nothing Then
                            dsTasks.Tables("Tasks").Columns.Add(cColumn.DataMember, System.Type.GetType("System.String"))
                        End If

                    Case "WEB_SERVICE"
                        If dsTasks.Tables("Tasks").Columns.Item(cColumn.DataMember) Is Nothing Then
                            dsTasks.Tables("Tasks").Columns.Add(cColumn.DataMember, System.Type.GetType("System.String"))
                        End If

                    Case "TBL_CONTACT"
                        'check in the contact fields names

                        Dim oContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, cColumn.DataMember)
                        ' Unlike the Contacts version, the field is looked up by display name. The
                        ' DataTable column is named after the descriptor's DisplayName, not after
                        ' the grid DataMember.
                        If oContactFieldDescriptor IsNot Nothing Then
                            If dsTasks.Tables("Tasks").Columns.Item(oContactFieldDescriptor.DisplayName) Is Nothing Then
                                If dsTasks.Tables("Tasks").Columns.Item(oContactFieldDescriptor.DisplayName) Is Nothing Then
                                    ' Image properties become Object columns. Any other property
                                    ' type whose name Type.GetType cannot resolve also falls back
                                    ' to Object.
                                    If oContactFieldDescriptor.PropertyType.FullName = "System.Drawing.Image" Then
                                        dsTasks.Tables("Tasks").Columns.Add(oContactFieldDescriptor.DisplayName, System.Type.GetType("System.Object"))
                                    ElseIf System.Type.GetType(oContactFieldDescriptor.PropertyType.FullName) IsNot Nothing Then
                                        dsTasks.Tables("Tasks").Columns.Add(oContactFieldDescriptor.DisplayName, System.Type.GetType(oContactFieldDescriptor.PropertyType.FullName))
                                    Else
                                        dsTasks.Tables("Tasks").Columns.Add(oContactFieldDescriptor.DisplayName, System.Type.GetType("System.Object"))
                                    End If
                                End If
                            End If
                        End If
                End Select

            End If

        Next

        ' These history columns are added whatever the grid shows. Because they come first, a
        ' history field with the same display name, such as Regarding, keeps the type set here.
        If (dsTasks.Tables("Tasks").Columns.Item("HISTORY Type") Is Nothing) Then
            dsTasks.Tables("Tasks").Columns.Add("HISTORY Type", _
            System.Type.GetType("System.String"))
        End If
        If (dsTasks.Tables("Tasks").Columns.Item("HISTORY Type Description") Is Nothing) Then
            dsTasks.Tables("Tasks").Columns.Add("HISTORY Type Description", _
            System.Type.GetType("System.String"))
        End If
        If (dsTasks.Tables("Tasks").Columns.Item("HISTORY Details") Is Nothing) Then
            dsTasks.Tables("Tasks").Columns.Add("HISTORY Details", _
            System.Type.GetType("System.String"))
        End If
        If (dsTasks.Tables("Tasks").Columns.Item("HISTORY CreateDate") Is Nothing) Then
            dsTasks.Tables("Tasks").Columns.Add("HISTORY CreateDate", _
            System.Type.GetType("System.DateTime"))
        End If
        If (dsTasks.Tables("Tasks").Columns.Item("HISTORY CreateUserName") Is Nothing) Then
            dsTasks.Tables("Tasks").Columns.Add("HISTORY CreateUserName", _
            System.Type.GetType("System.String"))
        End If
        ''Add HistoryFields 
        If (dsTasks.Tables("Tasks").Columns.Item("HISTORY Regarding") Is Nothing) Then
            dsTasks.Tables("Tasks").Columns.Add("HISTORY Regarding", _
            System.Type.GetType("System.String"))
        End If

        ' Every history field descriptor gets a column named "HISTORY " plus its DisplayName,
        ' typed by the numeric field-type code below.
        Dim ofields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Histories.GetFieldDescriptors
        For i As Int32 = 0 To ofields.Length - 1
            ' Each element is taken as a HistoryFieldDescriptor, so the loop relies on the
            ' descriptors from Histories being of that type.
            Dim ofield As Act.Framework.Histories.HistoryFieldDescriptor = ofields(i)
            If (dsTasks.Tables("Tasks").Columns.Item("HISTORY " & ofield.DisplayName) Is Nothing) Then
                Dim ACTFieldType As String = String.Empty
                ' The numeric FieldDataType codes map straight to .NET type names, and several
                ' codes share one target type.
                Select Case ofield.ACTFieldType
                    Case CType(13, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.DateTime"
                    Case CType(15, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.Decimal"
                    Case CType(1, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(8, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.Decimal"
                    Case CType(10, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.DateTime"
                    Case CType(12, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.DateTime"
                    Case CType(9, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.Decimal"
                    Case CType(16, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(2, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(3, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(5, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(7, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.Int32"
                    Case CType(17, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(14, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.Object"
                    Case CType(11, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.DateTime"
                    Case CType(4, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(6, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.String"
                    Case CType(0, Act.Framework.Database.FieldDataType)
                        ACTFieldType = "System.Boolean"
                End Select
                ' Name-based overrides run after the code mapping and take precedence over it: the
                ' three user-ID fields become Guid columns and Size becomes String.
                If ofield.DisplayName = "ManageUserID" Or ofield.DisplayName = "CreateUserID" Or ofield.DisplayName = "EditUserID" Then
                    ACTFieldType = "System.Guid"
                End If
                If ofield.DisplayName = "Size" Then
                    ACTFieldType = "System.String"
                End If

                ' For example, a descriptor whose DisplayName is "Duration" produces the column
                ' "HISTORY Duration".
                dsTasks.Tables("Tasks").Columns.Add("HISTORY " & ofield.DisplayName, _
               System.Type.GetType(ACTFieldType))

            End If
        Next

    Catch ex As Exception
        Throw ex

    End Try
End Sub


    ''' <summary>
    ''' Opens the contacts of the activity with this GUID, using only its first instance. With
    ''' exactly one contact, that contact is shown in the application and returned as a one-item
    ''' list. With zero or several, the whole collection is passed to GetCurrentContacts. The method
    ''' returns Nothing when no activity is found.
    ''' </summary>
    Public Shared Function GotoActivityContact(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityGuid As System.Guid) As Act.Framework.Contacts.ContactList
        Try
            Dim cActivityList As Act.Framework.Activities.ActivityList = GetActivityListByGuid(HostFramework, ActivityGuid, FirstInstanceRestriction.Yes)
            Dim cContactList As Act.Framework.Contacts.ContactList = Nothing

            If cActivityList.Count = 0 Then
                Return Nothing
            End If
            ' Contacts are read from the database through the activity, not from any cached list.
            Dim cActivityContactCollection As Act.Framework.Activities.ActivityContactCollection = cActivityList(0).GetActivityContactsFromDB()
            ' The Else branch covers both an empty collection and one with several contacts.
            If cActivityContactCollection.Count = 1 Then

                Dim cContact As Act.Framework.Contacts.Contact
                ' The contact's key is passed as a string so GetCurrentContact can resolve it.
                cContact = GetCurrentContact(HostApplication, HostFramework, cActivityContactCollection(0).Key.ToString, True)
                
                ACTAPPFunctions.ShowContact(HostApplication, cContact)
                cContactList = HostFramework.Contacts.GetContactAsContactList(cContact)

            Else
                cContactList = GetCurrentContacts(HostApplication, HostFramework, cActivityContactCollection, True)
            End If
            Return cContactList
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Does the same as the GUID overload but starts from an activity already in hand, so no lookup
    ''' is needed. It returns Nothing for a Nothing activity.
    ''' </summary>
    Public Shared Function GotoActivityContact(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList
        Try
            Dim cContactList As Act.Framework.Contacts.ContactList = Nothing

            If Activity Is Nothing Then
                Return Nothing
            End If
            Dim cActivityContactCollection As Act.Framework.Activities.ActivityContactCollection = Activity.GetActivityContactsFromDB()
            If cActivityContactCollection.Count = 1 Then

                Dim cContact As Act.Framework.Contacts.Contact

                cContact = GetCurrentContact(HostApplication, HostFramework, cActivityContactCollection(0).Key.ToString, True)
                ACTAPPFunctions.ShowContact(HostApplication, cContact)
                cContactList = HostFramework.Contacts.GetContactAsContactList(cContact)

            Else
                cContactList = GetCurrentContacts(HostApplication, HostFramework, cActivityContactCollection, True)
            End If
            Return cContactList
        Catch ex As Exception
            Throw
        End Try
    End Function



    ''' <summary>
    ''' True when the row's Type value contains "EventDate:" anywhere. A missing value or DBNull
    ''' gives False. The row must have a Type column, and its value is searched late-bound as a
    ''' string.
    ''' </summary>
    Public Shared Function IsEventDate(ByVal drv As DataRowView) As Boolean
        Try
            Dim result As Boolean = False
            If Not drv.Item("Type") Is Nothing AndAlso Not IsDBNull(drv.Item("Type")) Then
                If drv.Item("Type").indexof("EventDate:") <> -1 Then
                    result = True
                End If
            End If
            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Does the same test as the DataRowView overload, but on the data row behind a selected grid
    ''' item. DataRow is late-bound, so the bound object must expose an Item("Type") member.
    ''' </summary>
    Public Shared Function IsEventDate(ByVal GridSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem) As Boolean
        Try
            Dim oRow As Janus.Windows.GridEX.GridEXRow = GridSelectedItem.GetRow
            Dim result As Boolean = False
            If oRow.DataRow.item("Type") IsNot Nothing AndAlso Not IsDBNull(oRow.DataRow.Item("Type")) Then
                If oRow.DataRow.Item("Type").indexof("EventDate:") <> -1 Then
                    result = True
                End If
            End If
            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Moves an activity to another day and keeps its start time and length. The date comes from
    ''' NewOccurDate and the hour, minute and second from the current StartTime, so fractions of a
    ''' second are dropped. For example, a 14:30 start with a one-hour duration moved to day D
    ''' becomes D 14:30 to D 15:30. The change is saved through Update. Failures are rethrown, so
    ''' the result is True whenever the method returns.
    ''' </summary>
    Public Shared Function UpdateActivityOccurDate(ByVal cActivity As Activity, ByVal NewOccurDate As DateTime) As Boolean
        Try
            Dim cDuration As Long
            Dim newStartDate As DateTime = New DateTime(NewOccurDate.Year, NewOccurDate.Month, NewOccurDate.Day, cActivity.StartTime.Hour, cActivity.StartTime.Minute, cActivity.StartTime.Second)

            ' DurationValue is applied with AddTicks, so it is treated as a count of
            ' 100-nanosecond ticks. For example, 36,000,000,000 ticks is one hour.
            cDuration = cActivity.DurationValue
            cActivity.OccurTime = newStartDate
            cActivity.OccurEndTime = newStartDate.AddTicks(cDuration)

            ' A negative duration would put the end before the start, so the end is clamped to the
            ' start.
            If cActivity.OccurTime > cActivity.OccurEndTime Then
                cActivity.OccurEndTime = cActivity.OccurTime
            End If
            cActivity.Update()

        Catch ex As Exception

            Throw ex
        End Try
        Return True
    End Function


#End Region

#Region "Values"


    ''' <summary>
    ''' Calls the four-argument GetValue overload with 0 as its last argument and returns its result
    ''' unchanged.
    ''' </summary>
    Public Shared Function GetValue(ByVal PropertyName As String, ByVal CurrentActivity As Activity, ByVal sEmptyReturnStringValue As String) As Object
        Return Activities.GetValue(PropertyName, CurrentActivity, sEmptyReturnStringValue, 0)
    End Function


#End Region

End Class
