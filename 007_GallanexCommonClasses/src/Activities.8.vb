' Helpers for the Activities class that look up Act! activities by ID, open an activity's
' contacts, keep a Janus GridEX and a DataSet's "Tasks" and "Contacts" tables in step, and test
' rows for event dates. The lookup methods share one query shape: filter on an ID list holding one
' ID plus IsCompleted = 0, sorted by ContextDate ascending. For columns, SyncColumnsInGridex calls
' SyncColumnForCustomFields to add hidden placeholder grid columns tagged FLD_CUSTOM. The two
' table-sync methods then add DataTable columns for grid columns that are visible or requested,
' choosing each column's type from the column's Tag.
Imports Act.Framework.ComponentModel
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Shared
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports System
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Diagnostics
Imports System.Data.SqlClient
Imports System.Collections

Partial Public Class Activities

 ''' <summary>
 ''' Returns the uncompleted occurrences of one activity inside the caller's window. If none match,
 ''' it falls back to every instance with that ID. The fallback applies neither the date window nor
 ''' the IsCompleted filter, so it can return completed or out-of-range instances.
 ''' </summary>
 Public Shared Function GetActivityListByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityID As Guid, ByVal VisibleStartDate As Date, ByVal VisibleEndDate As Date, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
  Try
   Dim dtStartDate As Date = VisibleStartDate
   Dim dtEndDate As Date = VisibleEndDate
   Dim sdStart As ActivityFieldDescriptor
   sdStart = New ActivityFieldDescriptor(ActivityField.ContextDate)
   Dim cfStart As ActivitySortCriteria
   cfStart = New ActivitySortCriteria(sdStart, ListSortDirection.Ascending)
   Dim ArList As New ArrayList

   Dim lListItems As ActivityList

   ' The ID filter takes an array, so the single ID is wrapped in a one-element array.
   Dim lActivityID() As Guid = {ActivityID}

   Dim cf_ID As ActivityInFilterCriteria
   cf_ID = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.ID), lActivityID)
   ArList.Add(cf_ID)
   Dim cfComp As ActivityComparisonFilterCriteria
   ' Only activities whose IsCompleted field equals 0 pass, which excludes completed ones from the
   ' main query.
   cfComp = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCompleted), ComparisonFilterCriteria.Operation.EqualTo, 0)
   ArList.Add(cfComp)

   ' The upper bound is Count - 1, so two filters give indexes 0 to 1. CopyTo then moves them into
   ' the typed array that GetTaskListItems requires.
   Dim lListFilters(ArList.Count - 1) As IActivityFilterCriteria
   ArList.CopyTo(lListFilters)

   lListItems = HostFramework.Activities.GetTaskListItems(cfStart, lListFilters, dtStartDate, dtEndDate, iFirstOccuranceRestriction, False)
   ' Fallback when the filtered task list is empty, which happens for an unknown ID or when every
   ' matching occurrence is completed or outside the window.
   If lListItems.Count = 0 Then lListItems = HostFramework.Activities.GetActivityInstancesByActivityId(New Guid() {ActivityID})
   Return lListItems
  Catch ex As Exception
   Throw ex
  End Try
 End Function


 ''' <summary>
 ''' Finds one uncompleted instance of an activity across the whole date range. When lIsOrganizers
 ''' is True it prefers the organizer's instance. It uses the same filters and the same by-ID
 ''' fallback as GetActivityListByGuid.
 ''' </summary>
 Public Shared Function GetActivityByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityID As Guid, _
                                          iFirstOccuranceRestriction As FirstInstanceRestriction, lIsOrganizers As Boolean) As Activity
  Try
   ' 1753-01-01 is the earliest value SQL Server's datetime type accepts. The two bounds make the
   ' window cover every storable date.
   Dim dtStartDate As Date = New Date(1753, 1, 1, 0, 0, 0)
   Dim dtEndDate As Date = New Date(9999, 1, 1, 23, 59, 59)
   Dim sdStart As ActivityFieldDescriptor
   sdStart = New ActivityFieldDescriptor(ActivityField.ContextDate)
   Dim cfStart As ActivitySortCriteria
   cfStart = New ActivitySortCriteria(sdStart, ListSortDirection.Ascending)
   Dim ArList As New ArrayList

   Dim lListItems As ActivityList

   Dim lActivityID() As Guid = {ActivityID}

   Dim cf_ID As ActivityInFilterCriteria
   cf_ID = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.ID), lActivityID)
   ArList.Add(cf_ID)
   Dim cfComp As ActivityComparisonFilterCriteria
   cfComp = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCompleted), ComparisonFilterCriteria.Operation.EqualTo, 0)
   ArList.Add(cfComp)

   Dim lListFilters(ArList.Count - 1) As IActivityFilterCriteria
   ArList.CopyTo(lListFilters)

   lListItems = HostFramework.Activities.GetTaskListItems(cfStart, lListFilters, dtStartDate, dtEndDate, iFirstOccuranceRestriction, False)
   If lListItems.Count = 0 Then lListItems = HostFramework.Activities.GetActivityInstancesByActivityId(New Guid() {ActivityID})

   ' With lIsOrganizers False, the first pass returns item 0 at once. With True, it returns the
   ' first item where IsOrganizersInstance is set. Example: for a list [A not organizer, B
   ' organizer], True gives B and False gives A. If no organizer instance exists, the loop ends
   ' and item 0 is returned below.
   For Each ActItem As Activity In lListItems
    If lIsOrganizers Then
     If ActItem.IsOrganizersInstance Then Return ActItem
    Else
     Return lListItems(0)
    End If
   Next

   ' Reached with an empty list only when the fallback query also found nothing.
   If lListItems.Count = 0 Then Return Nothing

   Return lListItems(0)
  Catch ex As Exception
   Throw ex
  End Try
 End Function


 ''' <summary>
 ''' Unlike the other overload, this queries GetActivityList inside the caller's window and has no
 ''' by-ID fallback. It prefers the instance belonging to cUser, so cUser must be set whenever any
 ''' item is found.
 ''' </summary>
 Public Shared Function GetActivityByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityID As Guid, ByVal cUser As Contact, ByVal VisibleStartDate As Date, ByVal VisibleEndDate As Date) As Activity
  Try
   Dim sd As ActivityFieldDescriptor
   sd = New ActivityFieldDescriptor(ActivityField.ContextDate)
   Dim cf As ActivitySortCriteria
   cf = New ActivitySortCriteria(sd, ListSortDirection.Ascending)
   Dim ArList As New ArrayList

   Dim lListItems As ActivityList

   Dim lActivityID() As Guid = {ActivityID}

   Dim cf_ID As ActivityInFilterCriteria
   cf_ID = New ActivityInFilterCriteria(New ActivityFieldDescriptor(ActivityField.ID), lActivityID)
   ArList.Add(cf_ID)
   Dim cfComp As ActivityComparisonFilterCriteria
   cfComp = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCompleted), ComparisonFilterCriteria.Operation.EqualTo, 0)
   ArList.Add(cfComp)

   Dim lListFilters(ArList.Count - 1) As IActivityFilterCriteria
   ArList.CopyTo(lListFilters)

   lListItems = HostFramework.Activities.GetActivityList(cf, lListFilters, VisibleStartDate, VisibleEndDate)

   ' The Integer count converts to Boolean, so any nonzero count takes this branch.
   If lListItems.Count Then
    For Each act As Activity In lListItems
     ' The IDs are compared as strings. If no instance's AccessorId matches the user, the first
     ' instance is returned instead.
     If act.AccessorId.ToString = cUser.ID.ToString Then
      Return act
     End If
    Next
    Return lListItems(0)
   Else
    Return Nothing
   End If


  Catch ex As Exception
   Throw ex
  End Try
 End Function

 ''' <summary>
 ''' Makes sure the root table has six placeholder columns: Groups, Companies, Opportunities,
 ''' Activities, Histories and Notes. Each new column is hidden, offered in the field chooser, and
 ''' tagged FLD_CUSTOM, so the table-sync methods later add a String column for it.
 ''' </summary>
 Public Shared Sub SyncColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
  Try
   Dim bGroup As Boolean = False
   Dim bCompany As Boolean = False
   Dim bOpportunity As Boolean = False
   Dim bActivity As Boolean = False
   Dim bHistory As Boolean = False
   Dim bNote As Boolean = False

   ' The match is case-insensitive on DataMember, and only root-table columns are checked. A
   ' column named "notes" therefore stops a second Notes column from being added.
   For Each col As GridEXColumn In mGrid.RootTable.Columns
    If col.DataMember.ToUpper = "Groups".ToUpper Then bGroup = True
    If col.DataMember.ToUpper = "Companies".ToUpper Then bCompany = True
    If col.DataMember.ToUpper = "Opportunities".ToUpper Then bOpportunity = True
    If col.DataMember.ToUpper = "Activities".ToUpper Then bActivity = True
    If col.DataMember.ToUpper = "Histories".ToUpper Then bHistory = True
    If col.DataMember.ToUpper = "Notes".ToUpper Then bNote = True
   Next

   If Not bGroup Then
    Dim yCol As New GridEXColumn
    yCol.Caption = "Groups"
    yCol.DataMember = "Groups"
    yCol.Key = "Groups"
    yCol.Tag = "FLD_CUSTOM"
    yCol.ShowInFieldChooser = True
    yCol.Visible = False
    mGrid.RootTable.Columns.Add(yCol)
   End If

   If Not bCompany Then
    Dim yCol As New GridEXColumn
    yCol.Caption = "Companies"
    yCol.DataMember = "Companies"
    yCol.Key = "Companies"
    yCol.Tag = "FLD_CUSTOM"
    yCol.ShowInFieldChooser = True
    yCol.Visible = False
    mGrid.RootTable.Columns.Add(yCol)
   End If

   If Not bOpportunity Then
    Dim yCol As New GridEXColumn
    yCol.Caption = "Opportunities"
    yCol.DataMember = "Opportunities"
    yCol.Key = "Opportunities"
    yCol.Tag = "FLD_CUSTOM"
    yCol.ShowInFieldChooser = True
    ' Only the Opportunities column allows up to five lines of text per cell.
    yCol.MaxLines = 5
    yCol.Visible = False
    mGrid.RootTable.Columns.Add(yCol)
   End If

   If Not bActivity Then
    Dim yCol As New GridEXColumn
    yCol.Caption = "Activities"
    yCol.DataMember = "Activities"
    yCol.Key = "Activities"
    yCol.Tag = "FLD_CUSTOM"
    yCol.ShowInFieldChooser = True
    yCol.Visible = False
    mGrid.RootTable.Columns.Add(yCol)
   End If

   If Not bHistory Then
    Dim yCol As New GridEXColumn
    yCol.Caption = "Histories"
    yCol.DataMember = "Histories"
    yCol.Key = "Histories"
    yCol.Tag = "FLD_CUSTOM"
    yCol.ShowInFieldChooser = True
    yCol.Visible = False
    mGrid.RootTable.Columns.Add(yCol)
   End If

   If Not bNote Then
    Dim yCol As New GridEXColumn
    yCol.Caption = "Notes"
    yCol.DataMember = "Notes"
    yCol.Key = "Notes"
    yCol.Tag = "FLD_CUSTOM"
    yCol.ShowInFieldChooser = True
    yCol.Visible = False
    mGrid.RootTable.Columns.Add(yCol)
   End If
  Catch ex As Exception
   Throw ex
  End Try
 End Sub

 ''' <summary>
 ''' Returns True when a root-table column has exactly this DataMember, and adds the placeholder
 ''' columns if the first search fails. Both searches are case-sensitive, but the placeholder check
 ''' is not. Example: for "notes" with no such column, the placeholders add "Notes", the second scan
 ''' still fails, and the result is False.
 ''' </summary>
 Public Shared Function SyncColumnsInGridex(ByVal sColumnDataMember As String, ByVal mGrid As Janus.Windows.GridEX.GridEX) As Boolean
  Try
   Dim bFound As Boolean = False
   Dim bAddedCustOrWebCol As Boolean = False
   For Each col As GridEXColumn In mGrid.RootTable.Columns
    If col.DataMember = sColumnDataMember Then
     bFound = True
     Exit For
    End If
   Next

   If Not bFound Then
    bAddedCustOrWebCol = True

    ' After this call, placeholder DataMembers can be found by the second scan.
    Call SyncColumnForCustomFields(mGrid)

    'now try again
    For Each col As GridEXColumn In mGrid.RootTable.Columns
     If col.DataMember = sColumnDataMember Then
      bFound = True
      Exit For
     End If
    Next
   End If
   Return bFound

  Catch ex As Exception
   Throw ex
  End Try
 End Function


 ''' <summary>
 ''' Adds missing columns to the "Contacts" table for columns of the grid's first child table. It
 ''' does nothing when the grid has no child tables. Existing DataTable columns are left as they
 ''' are, so calling it again is harmless.
 ''' </summary>
 Public Shared Sub SyncContactsTableWithGridEx(ByVal HostFramework As Act.Framework.ActFramework, ByVal m_gridEx As Janus.Windows.GridEX.GridEX, ByVal dsTasks As DataSet, ByVal sDataMembers As String)
  Try
   If m_gridEx.RootTable.ChildTables.Count = 0 Then Exit Sub

   For Each col As GridEXColumn In m_gridEx.RootTable.ChildTables(0).Columns
    ' sDataMembers is searched as plain text, so a DataMember that appears anywhere inside it
    ' counts as requested. A column with an empty DataMember always passes, because IndexOf of an
    ' empty string returns 0.
    If col.Visible Or sDataMembers.IndexOf(col.DataMember) > -1 Then

     ' Tags other than the three below are skipped, so untagged columns get no DataTable column.
     Select Case col.Tag
      Case "FLD_CUSTOM"
       If dsTasks.Tables("Contacts").Columns(col.DataMember) Is Nothing Then   'if col not found in .NET ds as yet
        dsTasks.Tables("Contacts").Columns.Add(col.DataMember, System.Type.GetType("System.String"))
       End If
      Case "WEB_SERVICE"
       If dsTasks.Tables("Contacts").Columns(col.DataMember) Is Nothing Then   'if col not found in .NET ds as yet
        dsTasks.Tables("Contacts").Columns.Add(col.DataMember, System.Type.GetType("System.String"))
       End If
      Case "TBL_CONTACT"
       ' Contact columns take their DataTable type from the contact field's property type, looked
       ' up by DataMember.
       Dim lFldDesc As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, col.DataMember)
       If Not lFldDesc Is Nothing Then
        If dsTasks.Tables("Contacts").Columns(col.DataMember) Is Nothing Then   'if col not found in .NET ds as yet
         If dsTasks.Tables("Contacts").Columns(col.DataMember) Is Nothing Then
          ' Type.GetType resolves a plain full name only for types it can load without assembly
          ' qualification. When that lookup returns Nothing, the If operator falls back to Object.
          dsTasks.Tables("Contacts").Columns.Add(col.DataMember, If(System.Type.GetType(lFldDesc.PropertyType.FullName), System.Type.GetType("System.Object")))
         End If
        End If
       End If
     End Select
    End If
   Next

  Catch ex As Exception
   Throw ex
  End Try
 End Sub

 ''' <summary>
 ''' Does the same for the grid's root table and the "Tasks" table. It then always makes sure the
 ''' fixed history columns and one column per history field exist.
 ''' </summary>
 Public Shared Sub SyncTasksTableWithGridEx(ByVal HostFramework As Act.Framework.ActFramework, ByVal m_gridEx As Janus.Windows.GridEX.GridEX, ByVal dsTasks As DataSet, ByVal sDataMembers As String)
  Try
   For Each col As GridEXColumn In m_gridEx.RootTable.Columns
    ' Ensures Tag is not Nothing, so the ToString in the Select Case below does not fail.
    If col.Tag Is Nothing Then col.Tag = ""
    If col.Visible Or sDataMembers.IndexOf(col.DataMember) > -1 Then
     Select Case col.Tag.ToString
      Case "FLD_CUSTOM"
       If dsTasks.Tables("Tasks").Columns(col.DataMember) Is Nothing Then   'if col not found in .NET ds as yet
        dsTasks.Tables("Tasks").Columns.Add(col.DataMember, System.Type.GetType("System.String"))
       End If
      Case "WEB_SERVICE"
       If dsTasks.Tables("Tasks").Columns(col.DataMember) Is Nothing Then   'if col not found in .NET ds as yet
        dsTasks.Tables("Tasks").Columns.Add(col.DataMember, System.Type.GetType("System.String"))
       End If
      Case "TBL_CONTACT"
       ' Here the descriptor is found by display name, and the DataTable column is named by
       ' DisplayName rather than DataMember.
       Dim lFldDesc As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, col.DataMember)
       If Not lFldDesc Is Nothing Then
        If dsTasks.Tables("Tasks").Columns(lFldDesc.DisplayName) Is Nothing Then   'if col not found in .NET ds as yet
         If dsTasks.Tables("Tasks").Columns(lFldDesc.DisplayName) Is Nothing Then
          ' Image-typed contact fields are stored as Object.
          If lFldDesc.PropertyType.FullName = "System.Drawing.Image" Then
           dsTasks.Tables("Tasks").Columns.Add(lFldDesc.DisplayName, System.Type.GetType("System.Object"))
          ElseIf System.Type.GetType(lFldDesc.PropertyType.FullName) IsNot Nothing Then
           dsTasks.Tables("Tasks").Columns.Add(lFldDesc.DisplayName, System.Type.GetType(lFldDesc.PropertyType.FullName))
          Else
           dsTasks.Tables("Tasks").Columns.Add(lFldDesc.DisplayName, System.Type.GetType("System.Object"))
          End If
         End If
        End If
       End If
     End Select
    End If
   Next

   'always add history fields for histories feature
   If dsTasks.Tables("Tasks").Columns("HISTORY Type") Is Nothing Then
    dsTasks.Tables("Tasks").Columns.Add("HISTORY Type", System.Type.GetType("System.String"))
   End If
   If dsTasks.Tables("Tasks").Columns("HISTORY Type Description") Is Nothing Then
    dsTasks.Tables("Tasks").Columns.Add("HISTORY Type Description", System.Type.GetType("System.String"))
   End If
   If dsTasks.Tables("Tasks").Columns("HISTORY Details") Is Nothing Then
    dsTasks.Tables("Tasks").Columns.Add("HISTORY Details", System.Type.GetType("System.String"))
   End If
   If dsTasks.Tables("Tasks").Columns("HISTORY CreateDate") Is Nothing Then
    dsTasks.Tables("Tasks").Columns.Add("HISTORY CreateDate", System.Type.GetType("System.DateTime"))  'CreateDate
   End If
   If dsTasks.Tables("Tasks").Columns("HISTORY CreateUserName") Is Nothing Then
    dsTasks.Tables("Tasks").Columns.Add("HISTORY CreateUserName", System.Type.GetType("System.String"))  'CreateUserName
   End If
   If dsTasks.Tables("Tasks").Columns("HISTORY Regarding") Is Nothing Then
    dsTasks.Tables("Tasks").Columns.Add("HISTORY Regarding", System.Type.GetType("System.String"))
   End If
   ' After the fixed columns, one column named "HISTORY " plus each field's display name is added.
   ' Names already present keep their earlier type, so "HISTORY Regarding" stays String.
   Dim lHistoryFieldDesc() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Histories.GetFieldDescriptors
   For i As Integer = 0 To lHistoryFieldDesc.Length - 1
    ' CType throws InvalidCastException if any descriptor returned is not a
    ' HistoryFieldDescriptor.
    Dim fd As Act.Framework.Histories.HistoryFieldDescriptor = CType(lHistoryFieldDesc(i), Act.Framework.Histories.HistoryFieldDescriptor)
    If dsTasks.Tables("Tasks").Columns("HISTORY " & fd.DisplayName) Is Nothing Then
     Dim str As String = String.Empty
     ' Maps Act! field types to .NET type names. Integer maps to Decimal while Long maps to Int32,
     ' and currency fields are kept as String.
     Select Case fd.ACTFieldType
      Case Database.FieldDataType.DateTime
       str = "System.DateTime"
      Case Database.FieldDataType.Number
       str = "System.Decimal"
      Case Database.FieldDataType.String
       str = "System.String"
      Case Database.FieldDataType.Integer
       str = "System.Decimal"
      Case Database.FieldDataType.Date
       str = "System.DateTime"
      Case Database.FieldDataType.Time
       str = "System.DateTime"
      Case Database.FieldDataType.Decimal
       str = "System.Decimal"
      Case Database.FieldDataType.CurrencyField
       str = "System.String"
      Case Database.FieldDataType.ShortString
       str = "System.String"
      Case Database.FieldDataType.MultiLineString
       str = "System.String"
      Case Database.FieldDataType.FixedString
       str = "System.String"
      Case Database.FieldDataType.Long
       str = "System.Int32"
      Case Database.FieldDataType.Character
       str = "System.String"
      Case Database.FieldDataType.BinaryObject
       str = "System.Object"
      Case Database.FieldDataType.DateAsLongInteger
       str = "System.DateTime"
      Case Database.FieldDataType.PermanentLinkAddress
       str = "System.String"
      Case Database.FieldDataType.TemporaryLinkAddress
       str = "System.String"
      Case Database.FieldDataType.Flag
       str = "System.Boolean"
     End Select
     ' These user ID fields are always stored as Guid, and Size always as String, whatever their
     ' Act! field type.
     If fd.DisplayName = "ManageUserID" Or fd.DisplayName = "CreateUserID" Or fd.DisplayName = "EditUserID" Then
      str = "System.Guid"
     End If
     If fd.DisplayName = "Size" Then
      str = "System.String"
     End If

     dsTasks.Tables("Tasks").Columns.Add("HISTORY " & fd.DisplayName, System.Type.GetType(str))
    End If
   Next

  Catch ex As Exception
   Throw ex
  End Try
 End Sub

 ''' <summary>
 ''' Shows the contacts linked to the first activity found for the ID. Returns False only when no
 ''' activity is found.
 ''' </summary>
 Public Shared Function GotoActivityContact(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityGuid As Guid) As Boolean
  Try
   Dim alActivity As ActivityList = Activities.GetActivityListByGuid(HostFramework, ActivityGuid, FirstInstanceRestriction.ShowFirstOccuranceOrRecurence)
   If alActivity.Count = 0 Then Return False

   Dim alContacts As ActivityContactCollection = alActivity(0).GetActivityContactsFromDB()
   ' Exactly one contact is opened directly. Zero or several contacts go to GetCurrentContacts
   ' together.
   If alContacts.Count = 1 Then
    ' The contact's Key is passed as a string.
    Dim cContact As Contact = GetCurrentContact(HostFramework, alContacts(0).Key.ToString, True)
    Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(CommonPlugin.ACTAPP, cContact)
   Else
    Call GetCurrentContacts(HostFramework, alContacts, True)
   End If

   Return True
  Catch ex As Exception
   ' Any failure is passed on to the caller, so it is not mistaken for an activity that was
   ' not found.
   Throw
  End Try
 End Function

 ''' <summary>
 ''' Same navigation as above, starting from an activity object the caller already holds. Passing
 ''' Nothing returns False.
 ''' </summary>
 Public Shared Function GotoActivityContact(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Boolean
  Try
   If Activity Is Nothing Then Return False

   Dim alContacts As ActivityContactCollection = Activity.GetActivityContactsFromDB()
   If alContacts.Count = 1 Then
    Dim cContact As Contact = GetCurrentContact(HostFramework, alContacts(0).Key.ToString, True)
    Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(CommonPlugin.ACTAPP, cContact)
   Else
    Call GetCurrentContacts(HostFramework, alContacts, True)
   End If

   Return True
  Catch ex As Exception
   Throw
  End Try
 End Function


 ''' <summary>
 ''' Returns True when the row's "Type" value contains "EventDate:". A null or DBNull Type leaves
 ''' the default False.
 ''' </summary>
 Public Shared Function IsEventDate(ByVal drv As DataRowView) As Boolean
  Try
   Dim bIsEventDate As Boolean = False

   If Not drv("Type") Is Nothing AndAlso Not IsDBNull(drv("Type")) Then
    ' indexof is called late-bound on the Object value, so the Type value must support it at
    ' runtime.
    If drv("Type").indexof("EventDate:") <> -1 Then
     ' Assigning the function's name sets the value returned when the function ends.
     IsEventDate = True
    End If
   End If
  Catch ex As Exception
   Throw ex
  End Try
 End Function

 ''' <summary>
 ''' Same test, run on the DataRow behind the grid's selected item.
 ''' </summary>
 Public Shared Function IsEventDate(ByVal GridSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem) As Boolean
  Try
   Dim drv As GridEXRow = GridSelectedItem.GetRow
   Dim bIsEventDate As Boolean = False

   If Not drv.DataRow.item("Type") Is Nothing AndAlso Not IsDBNull(drv.DataRow.Item("Type")) Then
    If drv.DataRow.Item("Type").indexof("EventDate:") <> -1 Then
     IsEventDate = True
    End If
   End If
  Catch ex As Exception
   Throw ex
  End Try
 End Function


End Class
