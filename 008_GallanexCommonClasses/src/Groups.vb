' Static helpers for the host framework's group records. They gather the contacts or opportunities
' of a group list, or every record outside it, and read the GROUP table's column schema through
' OleDb. They also copy a group's field values into a DataRow, show a group picker, resolve a
' loosely written field name to a GroupFieldDescriptor, format one field as display text, and add
' GridEX columns. Most methods walk HostFramework.Groups.GetFieldDescriptors.
' GetGroupFieldDescriptorByANY and GetTableValue build on the single-key descriptor lookups
' further down. No state is kept between calls; every method takes the framework or connection it
' needs as a parameter.
Imports Gallanex.Common.Collections
Imports System.IO
Imports Act.Framework
Imports Act.Framework.ExceptionManagement
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Views
Imports Act.Framework.Groups
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Utilities

''' <summary>
''' Holds only Shared members and no fields, so it is used without creating an instance.
''' </summary>
Public Class Groups

    ''' <summary>
    ''' Gathers the ID of every dynamic and static member of each group into aContactKeys. With
    ''' lReverseLookup False it resolves those IDs to contacts. With it True it returns every
    ''' contact in the database whose ID is not among them. A contact in two groups, or in both
    ''' lists of one group, is added once per occurrence.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal groupList As GroupList, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList

        'With lReverseLookup the function returns contacts that are NOT in use in groups listed in groupList.
        Try
            'First add all contacts from all the groups to array.
            Dim aContactKeys(0) As Guid
            ' Holds both the number of keys collected and the next index to write; each key grows
            ' the array by one with ReDim Preserve, so n keys cost n array copies.
            Dim intContactKeyCount As Integer = 0
            For Each cGroup As Act.Framework.Groups.Group In groupList
                ' GetContacts is called once for the Nothing check and again to enumerate, so the
                ' group is queried twice.
                If cGroup.GetContacts(Nothing) IsNot Nothing Then
                    For Each cCon As Act.Framework.Contacts.Contact In cGroup.GetContacts(Nothing)
                        ReDim Preserve aContactKeys(intContactKeyCount)
                        aContactKeys(intContactKeyCount) = cCon.ID
                        intContactKeyCount = intContactKeyCount + 1
                    Next
                End If
                ' Static members are appended after the dynamic ones in the same array, with no
                ' check for a key already present.
                If cGroup.GetStaticContacts(Nothing) IsNot Nothing Then
                    For Each cCon As Act.Framework.Contacts.Contact In cGroup.GetStaticContacts(Nothing)
                        ReDim Preserve aContactKeys(intContactKeyCount)
                        aContactKeys(intContactKeyCount) = cCon.ID
                        intContactKeyCount = intContactKeyCount + 1
                    Next
                End If
            Next
            'Filter everything thats NOT in the list.
            If lReverseLookup = False Then
                Return (Contacts.GetContactListByIDs(HostFramework, Nothing, aContactKeys))
            Else
                ' The upper bound is the total contact count. For example, 100 contacts give
                ' indices 0 to 100.
                Dim aReverseContactKeys(HostFramework.Contacts.GetContacts(Nothing).Count) As Guid
                Dim intReverseContactKeyCount As Integer = 0
                'Now filter everything in the array out.
                For Each cCon As Act.Framework.Contacts.Contact In HostFramework.Contacts.GetContacts(Nothing)
                    Dim lFound As Boolean = False
                    For Each cGuid As Guid In aContactKeys

                        ' The first match is enough to exclude the contact, so the scan stops
                        ' there.
                        If cGuid = cCon.ID Then
                            lFound = True
                            Exit For
                        End If
                    Next
                    If lFound = False Then
                        ' Any exception from storing the key is swallowed and that contact is left
                        ' out of the result.
                        Try
                            aReverseContactKeys(intReverseContactKeyCount) = cCon.ID
                            intReverseContactKeyCount = intReverseContactKeyCount + 1
                        Catch ex As Exception
                        End Try
                    End If
                Next
                ' This branch asks the framework's contact manager directly, while the forward
                ' branch goes through the Contacts helper.
                Return (HostFramework.Contacts.GetContactsByID(Nothing, aReverseContactKeys))
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as GetContacts but reads one membership list per group; with lReverseLookup
    ''' True it returns every opportunity whose ID was not collected from the groups.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal groupList As GroupList, ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList

        Try
            'First add all opportunities from all the groups to array.
            Dim aOppKeys(0) As Guid
            ' Count of collected opportunity keys, also used as the next write index while the
            ' array grows one slot at a time.
            Dim intopportunityKeyCount As Integer = 0
            For Each CurGroup As Act.Framework.Groups.Group In groupList
                If CurGroup.GetOpportunities(Nothing) IsNot Nothing Then
                    For Each cOpp As Act.Framework.Opportunities.Opportunity In CurGroup.GetOpportunities(Nothing)
                        ReDim Preserve aOppKeys(intopportunityKeyCount)
                        aOppKeys(intopportunityKeyCount) = cOpp.ID
                        intopportunityKeyCount = intopportunityKeyCount + 1
                    Next
                End If
            Next
            'Filter everything thats NOT in the list.
            If lReverseLookup = False Then
                Return (Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aOppKeys))
            Else

                ' The keys are copied into an ArrayList so membership can be tested with Contains,
                ' which boxes each Guid and compares by Equals, still a linear scan per
                ' opportunity.
                Dim oppArr As New ArrayList
                oppArr.AddRange(aOppKeys)
                'Now filter everything in the array out.
                Dim aReverseOpportunityKeys(0) As Guid
                Dim intReverseOpportunityKeyCount As Integer = 0
                For Each cOpp As Act.Framework.Opportunities.Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
                    If Not oppArr.Contains(cOpp.ID) Then
                        ReDim Preserve aReverseOpportunityKeys(intReverseOpportunityKeyCount)
                        aReverseOpportunityKeys(intReverseOpportunityKeyCount) = cOpp.ID
                        intReverseOpportunityKeyCount = intReverseOpportunityKeyCount + 1
                    End If
                Next
                ' Unlike GetContacts, the reverse result is resolved through the same helper as
                ' the forward result.
                Return (Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aReverseOpportunityKeys))
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Opens an OleDb connection, runs a SchemaOnly query against [GROUP] so no rows are read, and
    ''' turns the reader's schema table into an empty DataTable named GROUP. Each column carries the
    ''' source type, uniqueness, null and auto-increment flags.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
        Try
            Using conActDB As New OleDb.OleDbConnection
            Dim cmdActDb As New OleDb.OleDbCommand
            conActDB.ConnectionString = CurrentConnectionString
            conActDB.Open()
            cmdActDb.Connection = conActDB
            ' GROUP is bracketed because it is an SQL reserved word and would not parse as a bare
            ' table name.
            cmdActDb.CommandText = "SELECT * FROM [GROUP]"
            'Get scheme
            Dim myReader As OleDb.OleDbDataReader
            ' SchemaOnly makes the provider return column metadata only, which is all
            ' GetSchemaTable needs.
            myReader = cmdActDb.ExecuteReader(CommandBehavior.SchemaOnly)
            ' Populate a DataTable from it.
            Dim tableSchema As DataTable = myReader.GetSchemaTable()
            Dim cTable As New DataTable("GROUP")
            Dim collectionOfColumns As New List(Of DataColumn)
            If tableSchema IsNot Nothing Then
                ' The schema table has one row per result column, with fields such as ColumnName,
                ' DataType, IsUnique, AllowDBNull and IsAutoIncrement.
                For Each cRow As DataRow In tableSchema.Rows
                    Dim colName As String = Convert.ToString(cRow("ColumnName"))
                    Dim col As New DataColumn(colName, CType(cRow("DataType"), Type))
                    col.Unique = CBool(cRow("IsUnique"))
                    col.AllowDBNull = CBool(cRow("AllowDBNull"))
                    col.AutoIncrement = CBool(cRow("IsAutoIncrement"))
                    collectionOfColumns.Add(col)
                    ' Only the first column of a given name is added, because
                    ' DataColumnCollection.Add throws on a duplicate name.
                    If cTable.Columns(colName) Is Nothing Then
                        cTable.Columns.Add(col)
                    End If
                Next
            End If
            ' The reader is closed before the connection, and the Using block disposes the
            ' connection again on any exit path.
            myReader.Close()
            conActDB.Close()
            Return cTable
            End Using
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Writes each group field into the column named TablePrefix plus the descriptor's ColumnName.
    ''' With prefix "G_" and column NAME the target is "G_NAME". Html values become plain text
    ''' through RTF.ConvertRTFtoTXT and the supplied RichTextBox, pictures become BMP bytes, and
    ''' other values are copied as they are. Failures are logged rather than thrown, so the row may
    ''' come back partly filled.
    ''' </summary>
    Public Shared Sub PopulateGroupDataRow(ByVal HostFramework As ActFramework, ByVal Group As Act.Framework.Groups.Group, ByRef cRow As DataRow, ByVal TablePrefix As String, ByVal RTFBox As RichTextBox)
        Try
            If Group Is Nothing Then
                ' The outer Catch logs this exception, so a Nothing group results in a log entry
                ' and an untouched row rather than an error for the caller.
                Throw New Exception("PopulateGroupDataRow - Group can not be empty")
            End If
            For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                Try
                    ' Fields with no value leave their column as it was; GetValue is evaluated
                    ' again in the branch below.
                    If cFD.GetValue(Group) IsNot Nothing Then
                        Select Case cFD.ACTFieldType
                            Case Act.Framework.Database.FieldDataType.Html
                                ' Html and Picture values are written without checking that the
                                ' column exists; a missing column makes the DataRow indexer throw
                                ' ArgumentException, which the per-field Catch logs.
                                cRow(TablePrefix & cFD.ColumnName) = RTF.ConvertRTFtoTXT(cFD.GetValue(Group), RTFBox)
                            Case Act.Framework.Database.FieldDataType.Picture
                                Using c As New MemoryStream
                                    ' The value comes back as Object, so Save is late-bound; the
                                    ' image is encoded as BMP into memory and ToArray copies the
                                    ' bytes into the cell.
                                    cFD.GetValue(Group).Save(c, System.Drawing.Imaging.ImageFormat.Bmp)
                                    cRow(TablePrefix & cFD.ColumnName) = c.ToArray
                                End Using
                            Case Else
                                ' All other types are written only when the table has the column,
                                ' so a table holding a subset of fields is filled without errors.
                                If cRow.Table.Columns(TablePrefix & cFD.ColumnName) IsNot Nothing Then
                                    cRow(TablePrefix & cFD.ColumnName) = cFD.GetValue(Group)
                                End If
                        End Select
                    End If
                Catch ex As Exception
                    ' A failing field is logged and the loop goes on to the next descriptor.
                    LogError.Write(ex, "PopulateGroupDataRow:cField")
                End Try
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateGroupDataRow")
        End Try


    End Sub
    ''' <summary>
    ''' Shows frmSelectGroupCompany modally in group mode, preselecting cGroupList. It returns the
    ''' selection on OK and Nothing on any other result, so callers must treat Nothing as a
    ''' cancelled dialog.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal sEntityName As String) As Act.Framework.Groups.GroupList
        Try
            Dim cTempGroupList As Act.Framework.Groups.GroupList
            Dim frmSelect As New frmSelectGroupCompany(HostFramework, sEntityName)
            frmSelect.SelectedGroups = cGroupList
            frmSelect.SelectedEntityType = frmSelectGroupCompany.EntityType.Group
            If frmSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
                cTempGroupList = CType(frmSelect.SelectedGroups, Act.Framework.Groups.GroupList)
                Return cTempGroupList
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Resolves a field name written in any of several forms. A "Group " or "TBL_GROUP." prefix is
    ''' stripped first. Five friendly names then map to fixed columns; otherwise the field-name
    ''' lookup runs, followed by alias, display name, column name and data member. For example
    ''' "group Record Manager" loses "group " and maps to TBL_GROUP.MANAGERUSERNAME.
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As Act.Framework.Groups.GroupFieldDescriptor
        Try

            Dim cFD As Act.Framework.Groups.GroupFieldDescriptor = Nothing
            ' The prefix test is case-insensitive, and everything up to and including the first
            ' space is cut off.
            If sFieldName.ToUpper.StartsWith("GROUP ") Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If
            If sFieldName.ToUpper.StartsWith("TBL_GROUP.") Then
                ' Ten is the length of "TBL_GROUP.", so "tbl_group.EDITDATE" becomes "EDITDATE".
                sFieldName = sFieldName.Substring(10)

            End If
            Try
                ' Each Case expression is upper-cased at run time, so the friendly names match in
                ' any letter case.
                Select Case sFieldName.ToUpper
                    Case "Record Creator".ToUpper
                        cFD = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.CREATEUSERNAME", Act.Framework.MutableEntities.FieldNameType.ColumnName)
                    Case "Last Edited By".ToUpper
                        cFD = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.EDITUSERNAME", Act.Framework.MutableEntities.FieldNameType.ColumnName)
                    Case "Record Manager".ToUpper
                        cFD = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.MANAGERUSERNAME", Act.Framework.MutableEntities.FieldNameType.ColumnName)
                    Case "Create Date".ToUpper
                        cFD = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.CREATEDATE", Act.Framework.MutableEntities.FieldNameType.ColumnName)
                    Case "Edit Date".ToUpper
                        cFD = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.EDITDATE", Act.Framework.MutableEntities.FieldNameType.ColumnName)
                    Case Else
                        ' Names that are not one of the five fixed ones go to the framework's
                        ' field-name lookup; any exception it throws is swallowed below, and the
                        ' search continues with the other forms.
                        cFD = HostFramework.Groups.GetGroupFieldDescriptor(sFieldName, Act.Framework.MutableEntities.FieldNameType.FieldName)
                End Select
                If cFD IsNot Nothing Then
                    Return cFD
                End If
            Catch ex As Exception

            End Try


            ' The lookups run in a fixed order and the first hit wins. A string that is one
            ' field's alias and another field's display name therefore resolves to the alias
            ' owner.
            cFD = GetGroupFieldDescriptorByAlias(HostFramework, sFieldName)
            If cFD IsNot Nothing Then
                Return cFD
            End If
            cFD = GetGroupFieldDescriptorByDisplayName(HostFramework, sFieldName)
            If cFD IsNot Nothing Then
                Return cFD
            End If
            ' Compares the name with each descriptor's ColumnName case-insensitively, the same
            ' test as GetGroupFieldDescriptorByColumnName.
            cFD = GetGroupieldDescriptorByColumnName(HostFramework, sFieldName)
            If cFD IsNot Nothing Then
                Return cFD
            End If
            cFD = GetGroupFieldDescriptorByDataMember(HostFramework, sFieldName)
            If cFD IsNot Nothing Then
                Return cFD
            End If
            ' Exceptions from these remaining attempts are swallowed, so the method returns
            ' Nothing rather than failing.
            Try
                If sFieldName.IndexOf(".") <> -1 Then
                    If cFD Is Nothing Then cFD = GetGroupFieldDescriptorByColumnName(HostFramework, sFieldName)
                End If
                If cFD Is Nothing Then
                    If sFieldName.StartsWith("GROUP ") Then cFD = GetGroupFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                End If
                If cFD Is Nothing Then
                    If sFieldName.StartsWith("GROUP ") Then cFD = GetGroupFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                End If
                If cFD Is Nothing Then
                    If sFieldName.StartsWith("GROUP ") Then cFD = GetGroupFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                End If
            Catch

            End Try

            ' Nothing means no form of the name matched any descriptor.
            If cFD Is Nothing Then Return Nothing
            Return cFD
        Catch
            Throw
        End Try


    End Function
    ''' <summary>
    ''' Linear, case-insensitive scan over every group descriptor that returns the first one whose
    ''' ColumnName equals the argument, or Nothing.
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Act.Framework.Groups.GroupFieldDescriptor
        For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If sColumnName.ToUpper = cFD.ColumnName.ToUpper Then
                Return cFD
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Descriptors without an alias are skipped; the comparison ignores letter case.
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAlias As String) As Act.Framework.Groups.GroupFieldDescriptor
        For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If cFD.Alias IsNot Nothing Then
                If sAlias.ToUpper = cFD.Alias.ToUpper Then
                    Return cFD
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' AndAlso skips descriptors whose DisplayName is Nothing before it is upper-cased.
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As Act.Framework.Groups.GroupFieldDescriptor
        For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If cFD.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = cFD.DisplayName.ToUpper Then
                Return cFD
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches on the descriptor's Name property, ignoring case; GetTableValue resolves its field
    ''' through this lookup alone.
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As Act.Framework.Groups.GroupFieldDescriptor
        For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If sDatamember.ToUpper = cFD.Name.ToUpper Then
                Return cFD
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Performs the same case-insensitive ColumnName match as GetGroupFieldDescriptorByColumnName,
    ''' whatever its parameter is called.
    ''' </summary>
    Public Shared Function GetGroupieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As Act.Framework.Groups.GroupFieldDescriptor
        For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If sDisplayName.ToUpper = cFD.ColumnName.ToUpper Then
                Return cFD
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Forwards straight to the framework; callers in this class pass Nothing for SortCriteria when
    ''' order does not matter.
    ''' </summary>
    Public Shared Function GetGroupListByIDs(ByVal HostFramework As Act.Framework.ActFramework, ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, ByVal GroupsKeys() As Guid) As Act.Framework.Groups.GroupList
        Return HostFramework.Groups.GetGroupsByID(SortCriteria, GroupsKeys)
    End Function

    ''' <summary>
    ''' Looks up one group by wrapping the Guid in a one-element array. It returns the first result
    ''' or Nothing. Exceptions are logged and also yield Nothing, so a failed lookup looks the same
    ''' as a missing group.
    ''' </summary>
    Public Shared Function GetGroupByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal Guid As System.Guid) As Act.Framework.Groups.Group


        Try
            Dim cGroupList As Act.Framework.Groups.GroupList = HostFramework.Groups.GetGroupsByID(Nothing, New System.Guid() {Guid})
            If cGroupList.Count > 0 Then
                Return cGroupList(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetGroupByGuid")
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' Overload with the parameters in the other order; it only delegates.
    ''' </summary>
    Public Shared Function GetGroupMergeFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        'Get an instance of our object.
        Return GetGroupMergeFields(lShowColumnNames, HostFramework)
    End Function

    ''' <summary>
    ''' Builds one ObjectMergeField per descriptor that has a display name, skipping the rest. With
    ''' lShowColumnNames the caption becomes, for example, "Name [TBL_GROUP.NAME]" instead of just
    ''' "Name". The list is declared As Object, so Add is late-bound and the result is converted
    ''' back to ArrayList on return.
    ''' </summary>
    Public Shared Function GetGroupMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As ArrayList
        'Get an instance of our object.

        Dim cAL As Object = New ArrayList
        For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In ACTFM.Groups.GetFieldDescriptors
            If cFD.DisplayName IsNot Nothing Then
                If lShowColumnNames Then
                    cAL.Add(New ObjectMergeField(cFD.ColumnName, cFD.DisplayName & " [" & cFD.TableName & "." & cFD.ColumnName & "]", cFD.ColumnName, cFD.DisplayName, cFD.Alias, cFD.TableName))
                Else
                    cAL.Add(New ObjectMergeField(cFD.ColumnName, cFD.DisplayName, cFD.ColumnName, cFD.DisplayName, cFD.Alias, cFD.TableName))
                End If
            End If
        Next
        Return cAL
    End Function

    ''' <summary>
    ''' Formats one group field as text. The field is resolved by data member only. A blank result
    ''' becomes sEmptyReturnStringValue, and RTF text is reduced to plain text. Every failure,
    ''' including an unknown field, surfaces as ACTFieldNotFound for TBL_GROUP.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldName As String, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal sEmptyReturnStringValue As String) As String
        Try
            Dim returnValue As String = String.Empty
            Dim cFD As Act.Framework.Groups.GroupFieldDescriptor
            Try
                ' The exception raised here is caught by the outer Catch, which throws
                ' ACTFieldNotFound again with the table name written as a literal.
                cFD = GetGroupFieldDescriptorByDataMember(HostFramework, FieldName)
            Catch ex As Exception
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_GROUP.ToString)
            End Try
            If cFD Is Nothing Then
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_GROUP.ToString)
            End If
            'Response is of type Date because the sort field is Date
            Dim sStringValue As String = Nothing
            Dim dtDateValue As New Date
            Dim iIntValue As Integer = 0
            Dim lBoolValue As Boolean = False
            Select Case cFD.ACTFieldType
                Case Act.Framework.Database.FieldDataType.LongDate
                    ' This cast runs outside the inner Try, so a value that cannot become a
                    ' DateTime reaches the outer Catch and is reported as field-not-found.
                    dtDateValue = CType(cFD.GetValue(CurrentGroup), DateTime)
                    Try
                        ' Comparing a Date with Nothing compares it with the default Date, so an
                        ' unset date yields an empty string.
                        If dtDateValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = dtDateValue.ToLongDateString
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.ShortDate
                    Try
                        dtDateValue = CType(cFD.GetValue(CurrentGroup), DateTime)
                        If dtDateValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = dtDateValue.ToShortDateString
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.UTCDateTime
                    Try
                        dtDateValue = CType(cFD.GetValue(CurrentGroup), DateTime)
                        If dtDateValue = Nothing Then
                            returnValue = ""
                        Else
                            ' Assigning the Date to a String uses the implicit conversion, which
                            ' gives the general date and time form of the current culture.
                            returnValue = dtDateValue
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.Time
                    Try
                        dtDateValue = CType(cFD.GetValue(CurrentGroup), DateTime)
                        If dtDateValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = dtDateValue.ToLongTimeString
                        End If
                    Catch

                    End Try
                    'Response is of type String because the sort field is String
                Case Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.LookupList, Act.Framework.Database.FieldDataType.TelephoneNumber, Act.Framework.Database.FieldDataType.EmailAddress
                    Try
                        sStringValue = CType(cFD.GetValue(CurrentGroup), String)
                        ' In VB a string equals Nothing when it is Nothing or "", and either way
                        ' returnValue stays empty and the default is substituted below.
                        If sStringValue = Nothing Then
                            sStringValue = ""
                        Else
                            returnValue = sStringValue
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.BinaryString
                    Try
                        sStringValue = CType(cFD.GetValue(CurrentGroup), String)
                        If sStringValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = sStringValue
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.Html
                    Try
                        sStringValue = CType(cFD.GetValue(CurrentGroup), String)
                        If sStringValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = sStringValue
                        End If
                    Catch

                    End Try
                    'Response is of type Integer because the sort field is Integer
                Case Act.Framework.Database.FieldDataType.Number
                    Try
                        iIntValue = CType(cFD.GetValue(CurrentGroup), Integer)
                        ' An Integer compared with Nothing is compared with 0, so a stored 0 shows
                        ' as sEmptyReturnStringValue rather than "0".
                        If iIntValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = iIntValue.ToString
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.Currency
                    Try
                        Dim dDecValue As Decimal = CType(cFD.GetValue(CurrentGroup), Decimal)
                        ' Zero is treated as empty; other amounts use the current culture's
                        ' currency format, so 1234.5 under en-US becomes "$1,234.50".
                        If dDecValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = dDecValue.ToString("c")
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.Decimal
                    Try
                        Dim dDecValue As Decimal = CType(cFD.GetValue(CurrentGroup), Decimal)
                        If dDecValue = Nothing Then
                            returnValue = ""
                        Else
                            ' The decimal places are kept; there is no grouping or padding.
                            returnValue = dDecValue.ToString()
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.Sequence
                    Try
                        iIntValue = CType(cFD.GetValue(CurrentGroup), Integer)
                        If iIntValue = Nothing Then
                            returnValue = ""
                        Else
                            ' The "d" format writes the integer as plain digits with a leading
                            ' minus sign for negatives; zero is already caught above.
                            returnValue = iIntValue.ToString("d")
                        End If
                    Catch

                    End Try
                ' No text is produced for pictures, so this case always ends with
                ' sEmptyReturnStringValue.
                Case Act.Framework.Database.FieldDataType.Picture
                    'Response is of type Bitmap
                Case Act.Framework.Database.FieldDataType.CountryCode
                    'Response is of type String
                    Try
                        sStringValue = CType(cFD.GetValue(CurrentGroup), String)
                        If sStringValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = sStringValue
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.TimeZone
                    'Response is of type String
                    Try
                        sStringValue = CType(cFD.GetValue(CurrentGroup), String)
                        If sStringValue = Nothing Then
                            returnValue = ""
                        Else
                            returnValue = sStringValue
                        End If
                    Catch

                    End Try
                Case Act.Framework.Database.FieldDataType.Boolean
                    'Response is of type Boolean
                    Try
                        lBoolValue = CType(cFD.GetValue(CurrentGroup), Boolean)
                        ' False compares equal to Nothing, so both branches produce the same text
                        ' that ToString would: "False" or "True".
                        If lBoolValue = Nothing Then
                            returnValue = "False"
                        Else
                            returnValue = lBoolValue.ToString()
                        End If
                    Catch

                    End Try

                ' Any other field type leaves returnValue empty, so the default value is returned.
                Case Else
                    Try

                    Catch

                    End Try
            End Select
            ' The default is applied before the RTF check, so a default value that is itself RTF
            ' is converted too.
            If returnValue = String.Empty Then
                returnValue = sEmptyReturnStringValue
            End If

            ' Text shorter than five characters cannot start with "{\rtf"; the prefix test is
            ' case-sensitive.
            If returnValue.Length >= 5 Then
                If returnValue.StartsWith("{\rtf") Then
                    ' A temporary RichTextBox parses the RTF, and its Text property gives the
                    ' plain text without markup.
                    Using rtfBox As New System.Windows.Forms.RichTextBox
                        rtfBox.Rtf = returnValue
                        returnValue = rtfBox.Text
                    End Using

                Else
                    returnValue = returnValue
                End If
            End If
            ' Runs a second time because RTF whose plain text is empty leaves returnValue blank
            ' again.
            If returnValue = String.Empty Then
                returnValue = sEmptyReturnStringValue
            End If

            Return returnValue
        Catch ex As Exception
            ' Every failure in this method, formatting and RTF parsing included, is reported as a
            ' missing field.
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_GROUP")

        End Try

    End Function

    ''' <summary>
    ''' Adds four fixed columns to the grid: creation date, name, description and record manager.
    ''' They are shown or hidden according to lVisible, and both grid lines and alternating row
    ''' colours are switched on.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortDate, "GROUP", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "GROUP", "GROUP_NAME", "GROUP_NAME", "Name", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "GROUP", "GROUP_DESCRIPTION", "GROUP_DESCRIPTION", "Description", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "GROUP", "RECORD MANAGER", "RECORD MANAGER", "Record Manager", lVisible)

            GridEx.GridLines = Janus.Windows.GridEX.GridLines.Both
            GridEx.AlternatingColors = True

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Overload that keeps the existing column captions by passing lUpdateCaption as False.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)
    End Sub
    ''' <summary>
    ''' Always starts with a hidden GROUPID column, whatever lVisible says. Then one column is added
    ''' per descriptor from GetGroupFieldDescriptors, passing the descriptor's field type, its
    ''' DisplayName twice and its Alias. lVisible and lUpdateCaption are handed through unchanged.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)
        Try
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "GROUP", "GROUPID", "GROUPID", "GROUPID", False)
            For Each cFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, cFD.ACTFieldType, "GROUP", cFD.DisplayName, cFD.Alias, cFD.DisplayName, lVisible, lUpdateCaption)
            Next
        Catch ex As Exception
            ' Bare Throw keeps the original stack trace for the caller.
            Throw
        End Try
    End Sub
End Class
