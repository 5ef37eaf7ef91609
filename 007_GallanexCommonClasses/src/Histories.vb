' Shared helpers for ACT history records. They fetch one history by its ID, either as a raw
' DataRow through a SQL query or as a framework History object. They also turn the framework's
' history field descriptors into merge-field lists and resolve a free-form field name to a
' descriptor. The rest add history columns to a Janus GridEX grid. The class keeps no state; every
' method works from the framework passed in, mostly through
' HostFramework.Histories.GetFieldDescriptors. GetHistoryFieldDescriptorByANY calls the three
' single-key lookups below in a fixed order and stops at the first hit.
Imports System.Reflection
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Histories
Imports Act.Framework.ComponentModel
Imports Act.Framework.Events
Imports Act.Framework.Exceptions
Imports Act.Shared

Imports Gallanex.Common.Data
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.SharedFunctions
Imports Gallanex.Common.Utilities.DBRoutines
Imports Gallanex.Common.GridEx
Public Class Histories

#Region " Code Segment Notes "
    '  Created: 03-21-07
#End Region '" Code Segment Notes "

    '  GetHistoryByGuidDataRow(Act.Framework.ActFramework, System.Guid)
#Region " GetHistoryByGuidDataRow(Act.Framework.ActFramework, System.Guid) "

    'Code Segment Notes
    '  Created: 03-20-07
    Public Shared Function GetHistoryByGuidDataRow(ByVal HostFramework As ActFramework, ByVal HistoryGuid As Guid) As DataRow
        Try
            Dim sSQL As String = String.Empty
            ' The Guid is put into the WHERE clause as its ToString text inside single quotes, and
            ' the query is run by SQL.getSQLDataSet in Fields mode.
            sSQL = "SELECT      HISTORY.*  " & _
                   "FROM       HISTORY " & _
                   "WHERE      (HISTORYID = '" & HistoryGuid.ToString & "')"
            Dim ResultSet As DataSet = SQL.getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.Fields, sSQL)
            ' Table and row counts are checked before indexing, so an empty result gives Nothing
            ' instead of an exception; if several rows match, only the first is returned.
            If ResultSet.Tables.Count > 0 Then
                If ResultSet.Tables(0).Rows.Count > 0 Then Return ResultSet.Tables(0).Rows(0)
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region 'GetHistoryByGuidDataRow(Act.Framework.ActFramework, System.Guid) 

#Region " GetHistoryByGuid(Act.Framework.ActFramework, System.Guid) "

    'Code Segment Notes
    '  Created:    Dec 2007
    Public Shared Function GetHistoryByGuid(ByVal HostFramework As ActFramework, ByVal HistoryGuid As Guid) As History
        Try
            'QUICK FIX 1-14-09
            If Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                Dim OArgs(0) As Object
                OArgs(0) = HistoryGuid
                ' CallByName binds "GetHistory" by name at run time rather than at compile time;
                ' OArgs carries the Guid as its only argument, and the result is treated as a
                ' HistoryList.
                Dim list As Act.Framework.Histories.HistoryList = CallByName(HostFramework.Histories, "GetHistory", CallType.Method, OArgs)
                If list Is Nothing = False Then
                    ' Count is an Integer used as a Boolean, so any nonzero count returns the
                    ' first item; a count of zero falls through to Return Nothing.
                    If list.Count Then Return list.Item(0)

                End If
            Else
                ' Fallback route: walks every contact from GetContacts(Nothing) and every history
                ' returned for that contact, returning the first whose ID equals HistoryGuid. Work
                ' grows with contacts times histories.
                For Each oCon As Act.Framework.Contacts.Contact In HostFramework.Contacts.GetContacts(Nothing)
                    For Each oHistory As History In HostFramework.Histories.GetHistories(Nothing, oCon)
                        If oHistory.ID = HistoryGuid Then Return oHistory
                    Next
                Next

            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region 'GetHistoryByGuid(Act.Framework.ActFramework, System.Guid) 

#Region " GetHistoryMergeFields(Act.UI.ActApplication, Act.Framework.ActFramework, System.Boolean) "

    'Code Segment Notes
    '  CALLED BY: Print Manager To Display all usable fields and variables for easy merging
    '             into letters!! and the letters Modules.
    '  CALLS TO:  DBFieldDescriptors
    '  Created:    10-23-07 Used to support Doc Engine
    Public Overloads Shared Function GetHistoryMergeFields(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, _
                                                 ByVal lShowColumnNames As Boolean) As ArrayList
        ' Forwards to the two-argument overload below, with the arguments reordered to match it.
        Return GetHistoryMergeFields(lShowColumnNames, HostFramework)

    End Function

    ''' <summary>
    ''' Adds one ObjectMergeField per descriptor that has a DisplayName; descriptors without one are
    ''' skipped. lShowColumnNames changes only the second, label argument. For example, DisplayName
    ''' "Regarding", TableName "T" and ColumnName "REGARDING" give the label "Regarding
    ''' [T.REGARDING]" instead of plain "Regarding".
    ''' </summary>
    Public Overloads Shared Function GetHistoryMergeFields(ByVal lShowColumnNames As Boolean, ByVal HostFramework As ActFramework) As ArrayList
        Dim oArrayList As New ArrayList
        Dim NFD As HistoryFieldDescriptor
        For Each NFD In HostFramework.Histories.GetFieldDescriptors
            If NFD.DisplayName Is Nothing = False Then
                If lShowColumnNames Then
                    oArrayList.Add(New Objects.ObjectMergeField(NFD.ColumnName, NFD.DisplayName & " [" & NFD.TableName & "." & NFD.ColumnName & "]", _
                    NFD.ColumnName, NFD.DisplayName, Nothing, NFD.TableName))
                Else
                    oArrayList.Add(New Objects.ObjectMergeField(NFD.ColumnName, NFD.DisplayName, NFD.ColumnName, NFD.DisplayName, Nothing, NFD.TableName))
                End If
            End If
        Next
        Return oArrayList
    End Function
#End Region 'GetHistoryMergeFields(Act.UI.ACTApplication, Act.Framework.ActFramework) 

#Region " GetHistoryFieldDescriptorByANY(System.String, Act.Framework.ActFramework) "
    'Code Segment Notes
    '  CALLED BY: DOCENGINE
    '  CALLS TO:  DBFieldDescriptors
    '  Created:    9-14-07
    Public Shared Function GetHistoryFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As HistoryFieldDescriptor
        Try
            Dim sTableName, sColumnName As String
            Dim NFD As HistoryFieldDescriptor = Nothing
            ' Strips a leading "History " prefix, matched case-insensitively, by keeping the text
            ' after the first space. For example, "history Regarding" becomes "Regarding";
            ' "HistoryRegarding" has no space after the prefix and stays unchanged.
            If sFieldName.ToUpper.StartsWith("HISTORY ") Then sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            ' NFD is still Nothing at this point, so the display-name lookup always runs. Each
            ' later If returns as soon as an earlier lookup has found a descriptor, giving the
            ' order display name, column name, data member name, then table.column.
            If NFD Is Nothing Then
                NFD = GetHistoryFieldDescriptorByDisplayName(HostFramework, sFieldName)
            Else : Return NFD
            End If
            If NFD Is Nothing Then
                NFD = GetHistoryFieldDescriptorByColumnName(HostFramework, sFieldName)
            Else
                Return NFD
            End If
            If NFD Is Nothing Then
                NFD = GetHistoryFieldDescriptorByDataMember(HostFramework, sFieldName)
            Else
                Return NFD
            End If
            If NFD Is Nothing Then
                Try
                    ' For a dotted name, only the text after the first dot is matched as a column
                    ' name. For example, "HISTORY.REGARDING" is looked up as "REGARDING". Any
                    ' exception in this step is swallowed, so the method returns Nothing instead
                    ' of failing.
                    If sFieldName.IndexOf(".") <> -1 Then
                        sTableName = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        sColumnName = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                        If NFD Is Nothing Then NFD = GetHistoryFieldDescriptorByColumnName(HostFramework, sColumnName)
                    End If
                Catch ex As Exception
                End Try
            Else : Return NFD
            End If
            ' Reached only when all four lookups found nothing, so the result is Nothing.
            If NFD Is Nothing Then Return Nothing
            Return NFD
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region 'GetHistoryFieldDescriptorByANY(System.String, Act.Framework.ActFramework)

#Region " GetHistoryFieldDescriptorByDisplayName(System.String, Act.Framework.ActFramework) "
    'Code Segment Notes
    '  CALLED BY: DOCENGINE
    '  CALLS TO:  DBFieldDescriptors
    '  Created:    02-14-07
    Public Shared Function GetHistoryFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As HistoryFieldDescriptor
        Dim NFD As HistoryFieldDescriptor
        For Each NFD In HostFramework.Histories.GetFieldDescriptors
            ' Case-insensitive comparison through ToUpper; descriptors with no DisplayName are
            ' skipped and the first match wins. sDisplayName must not be Nothing, since ToUpper is
            ' called on it directly.
            If NFD.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = NFD.DisplayName.ToUpper Then Return NFD
        Next 
        Return Nothing
    End Function
#End Region 'GetHistoryFieldDescriptorByDisplayName(System.String) 

#Region " GetHistoryFieldDescriptorByColumnName(System.String, Act.Framework.ActFramework) "
    'Code Segment Notes
    '  CALLED BY: DOCENGINE
    '  CALLS TO:  DBFieldDescriptors
    '  Created:    02-14-07
    Public Shared Function GetHistoryFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As HistoryFieldDescriptor
        Dim NFD As HistoryFieldDescriptor
        For Each NFD In HostFramework.Histories.GetFieldDescriptors
            ' Same first-match, case-insensitive scan but on ColumnName; there is no null check
            ' here, so every descriptor's ColumnName is dereferenced.
            If sColumnName.ToUpper = NFD.ColumnName.ToUpper Then Return NFD
        Next 
        Return Nothing
    End Function
#End Region 'GetHistoryFieldDescriptorByColumnName(System.String)

#Region " GetHistoryFieldDescriptorByDataMember(System.String, Act.Framework.ActFramework) "
    'Code Segment Notes
    '  CALLED BY: DOCENGINE
    '  CALLS TO:  DBFieldDescriptors
    '  Created:    02-14-07
    Public Shared Function GetHistoryFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As HistoryFieldDescriptor
        Dim NFD As HistoryFieldDescriptor
        For Each NFD In HostFramework.Histories.GetFieldDescriptors
            ' Compares against the descriptor's Name property, again case-insensitively, returning
            ' the first match or Nothing.
            If sDatamember.ToUpper = NFD.Name.ToUpper Then Return NFD
        Next 
        Return Nothing
    End Function
#End Region 'GetHistoryFieldDescriptorByDataMember

#Region " AddColumnsForDefaultLayout(Act.Framework.ActFramework, Janus.Windows.GridEX.GridEX, Boolean) "
    'Code Segment Notes
    '  Created:    07-11-07
    '  LAST CALLED: FOR Call Manager   
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        ' Creates a fixed set of HISTORY columns in a set order. Field types are passed as raw
        ' integers cast to FieldDataType, and the visibility of each column comes from lVisible.
        Try
            GridExFunctions.GridExColumnCreate(GridEx, CType(12, FieldDataType), "HISTORY", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(12, FieldDataType), "HISTORY", "EDIT_DATE", "EDIT_DATE", "Edited", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "HISTORY", "HISTORY_TYPE", "HISTORY_TYPE", "Type", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "HISTORY", "REGARDING", "REGARDING", "Regarding", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(5, FieldDataType), "HISTORY", "DETAILS", "DETAILS", "Details", lVisible)
            ' Width and MaxLines are set only when a column exists under that key. If the lookup
            ' returns Nothing, the sizing is skipped rather than throwing.
            If GridEx.RootTable.Columns("HISTORY REGARDING") Is Nothing = False Then
                GridEx.RootTable.Columns("HISTORY REGARDING").Width = 400
                GridEx.RootTable.Columns("HISTORY REGARDING").MaxLines = 4
            End If
            If GridEx.RootTable.Columns("HISTORY DETAILS") Is Nothing = False Then
                GridEx.RootTable.Columns("HISTORY DETAILS").Width = 300
                GridEx.RootTable.Columns("HISTORY DETAILS").MaxLines = 4
            End If
            GridExFunctions.GridExColumnCreate(GridEx, CType(7, FieldDataType), "HISTORY", "DURATION", "DURATION", "Duration", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(12, FieldDataType), "HISTORY", "START_DATE_TIME", "START_DATE_TIME", "Started", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(12, FieldDataType), "HISTORY", "END_DATE_TIME", "END_DATE_TIME", "Ended", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "HISTORY", "RECORD_MANAGER", "RECORD_MANAGER", "Manager", lVisible)
            'SKIP CLEARED BY FOR NOW

            GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "HISTORY", "ACCESSOR_ACTIVITY_CLEAREDID", "ACCESSOR_ACTIVITY_CLEAREDID", "ClearedID", False)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region 'AddColumnsForDefaultLayout(Act.Framework.ActFramework, Janus.Windows.GridEX.GridEX, Boolean) 

#Region " AddColumnsFromFieldDescriptors(Act.Framework.ActFramework, Janus.Windows.GridEX.GridEX, Boolean) "
    'Code Segment Notes
    'Created:    06-05-07
    '             Called By : CORE HISTORIES CUSTOM COLUMN CHOOSER 
    'Modified:     07-19-07
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            ' A hidden HISTORYID column is created first. After it comes one column per field
            ' descriptor, whose key, data member and caption are all the descriptor's DisplayName,
            ' with visibility taken from lVisible.
            GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "HISTORY", "HISTORYID", "HISTORYID", "HISTORYID", False)

            For Each NFD As HistoryFieldDescriptor In HostFramework.Histories.GetFieldDescriptors
                GridExFunctions.GridExColumnCreate(GridEx, NFD.ACTFieldType, "HISTORY", NFD.DisplayName, NFD.DisplayName, NFD.DisplayName, lVisible)
            Next
            
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region 'AddColumnsFromFieldDescriptors(Act.Framework.ActFramework, Janus.Windows.GridEX.GridEX, Boolean) 

#Region " AddColumnsFromDescriptors(Act.Framework.ActFramework, Janus.Windows.GridEX.GridEX, Boolean) "
    'Code Segment Notes
    '  Created:    8-1-07
    'Modified:    11-12-07 CLEANED UP CODE
    Public Shared Sub AddColumnsFromDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal CustomColumns As Boolean)
        Try
            ' When CustomColumns is True, six fixed columns are added first, all visible. Their
            ' keys start with "HISTORY " and their captions are shorter.
            If CustomColumns Then
                GridExFunctions.GridExColumnCreate(mGrid, CType(1, FieldDataType), "HISTORY", "HISTORY Type", "HISTORY Type", "Type", True)
                GridExFunctions.GridExColumnCreate(mGrid, CType(1, FieldDataType), "HISTORY", "HISTORY Type Description", "HISTORY Type Description", "Type Description", True)
                GridExFunctions.GridExColumnCreate(mGrid, CType(1, FieldDataType), "HISTORY", "HISTORY Details", "HISTORY Details", "Details", True)
                GridExFunctions.GridExColumnCreate(mGrid, CType(12, FieldDataType), "HISTORY", "HISTORY CreateDate", "HISTORY CreateDate", "CreateDate", True)
                GridExFunctions.GridExColumnCreate(mGrid, CType(1, FieldDataType), "HISTORY", "HISTORY CreateUserName", "HISTORY CreateUserName", "CreateUserName", True)
                GridExFunctions.GridExColumnCreate(mGrid, CType(5, FieldDataType), "HISTORY", "HISTORY Regarding", "HISTORY Regarding", "Regarding", True)

            End If
            ' now create the normal fields
            Dim NFD As HistoryFieldDescriptor
            ' Every descriptor column added after the custom block is created hidden, whatever
            ' CustomColumns is, and is keyed by its DisplayName.
            For Each NFD In HostFramework.Histories.GetFieldDescriptors
                GridExFunctions.GridExColumnCreate(mGrid, NFD.ACTFieldType, "HISTORY", NFD.DisplayName, NFD.DisplayName, NFD.DisplayName, False)
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region 'AddColumnsFromDescriptors(Act.Framework.ActFramework, Janus.Windows.GridEX.GridEX, Boolean) 


End Class
