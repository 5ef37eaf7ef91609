' Looks up Act! notes and their field metadata, and prepares note columns for grids and merge
' lists. Related-record lists are read straight off a Note. GetNoteByGuid queries the link tables
' through Gallanex.Common.Data.SQL, then scans the notes of the first linked contact, company,
' group or opportunity. Loose field names are resolved by GetNoteFieldDescriptorByANY, which maps
' aliases and then falls through the single-key lookups in turn. The grid routines create columns
' through GridExFunctions.GridExColumnCreate and then adjust some of them by key; every method is
' Shared, so no state is kept between calls.
#Region "Notes"

Public Class Notes
#Region "Functions"
    ''' <summary>
    ''' Reads the list straight from the Note object; a Nothing Note raises NullReferenceException,
    ''' which the Catch rethrows.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal Note As Act.Framework.Notes.Note, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Return Note.ContactList

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetContacts, returning the note's group list.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal Note As Act.Framework.Notes.Note, ByVal lReverseLookup As Boolean) As Act.Framework.Groups.GroupList
        Try
            Return Note.GroupList

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetContacts, returning the note's company list.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal Note As Act.Framework.Notes.Note, ByVal lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList
        Try
            Return Note.CompanyList

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetContacts, returning the note's opportunity list.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As Act.Framework.ActFramework, ByVal Note As Act.Framework.Notes.Note, ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList
        Try
            Return Note.OpportunityList

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Builds an empty DataTable named NOTE whose columns mirror the NOTE table of the OLE DB
    ''' source, without fetching any rows.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
        Dim lConection As New OleDb.OleDbConnection()
        Dim lCommand As New OleDb.OleDbCommand()
        Dim lReader As OleDb.OleDbDataReader = Nothing
        Try

            lConection.ConnectionString = CurrentConnectionString
            lConection.Open()

            lCommand.Connection = lConection
            lCommand.CommandText = "SELECT * FROM NOTE"

            ' SchemaOnly makes the reader return column metadata only; GetSchemaTable then yields
            ' one row per result column, with ColumnName, DataType, IsUnique, AllowDBNull and
            ' IsAutoIncrement among its fields.
            lReader = lCommand.ExecuteReader(CommandBehavior.SchemaOnly)
            Dim lResultsTable As DataTable = lReader.GetSchemaTable
            Dim lDataTable As New DataTable("NOTE")
            Dim lColumnList As New List(Of DataColumn)()

            ' If GetSchemaTable gives Nothing, the table is returned with no columns.
            If Not lResultsTable Is Nothing Then
                Dim lColumnName As String
                Dim lColumn As DataColumn
                Dim lRow As DataRow
                For Each lRow In lResultsTable.Rows

                    lColumnName = Convert.ToString(lRow("ColumnName"))
                    ' The DataType field of the schema row holds the .NET Type of the source
                    ' column, so the DataColumn gets the same type.
                    lColumn = New DataColumn(lColumnName, CType(lRow!DataType, Type))

                    lColumn.Unique = CBool(lRow!IsUnique)
                    lColumn.AllowDBNull = CBool(lRow!AllowDBNull)
                    lColumn.AutoIncrement = CBool(lRow!IsAutoIncrement)

                    lColumnList.Add(lColumn)
                    ' When two schema rows share a name, only the first is added, because
                    ' DataTable.Columns would throw DuplicateNameException on the second.
                    If lDataTable.Columns(lColumnName) Is Nothing Then
                        lDataTable.Columns.Add(lColumn)
                    End If

                Next
            End If

            ' Closed here on success; the Finally block closes them again on every path, including
            ' when Open or ExecuteReader fails.
            lReader.Close()
            lConection.Close()

            Return lDataTable

        Catch ex As Exception
            Throw ex

        Finally
            If Not lReader Is Nothing Then lReader.Close()
            lConection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the NOTE row whose NOTEID equals the given Guid, or Nothing when the query yields no
    ''' table or no rows.
    ''' </summary>
    Public Shared Function GetNoteByGuidDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal NoteGuid As Guid) As DataRow
        Try
            Dim lDataSet As DataSet
            Dim lCriteria As String = String.Empty
            lCriteria = "SELECT      NOTE.*  " & _
                        "FROM       NOTE " & _
                        "WHERE      (NOTEID = '" & NoteGuid.ToString & "')"

            lDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Framework, lCriteria)
            If lDataSet.Tables.Count > 0 Then
                If lDataSet.Tables(0).Rows.Count > 0 Then
                    ' If several rows match, only the first is returned.
                    Return lDataSet.Tables(0).Rows(0)
                End If
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Finds the Act! Note object for a Guid by checking the link tables in a fixed order: contact,
    ''' company, group, opportunity. For each table only the first linked record ID is used; that
    ''' record is loaded and its notes are scanned for a matching ID. If a link exists but the note
    ''' is not among that record's notes, the search moves on to the next link table, and Nothing is
    ''' returned when all four fail.
    ''' </summary>
    Public Shared Function GetNoteByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal NoteGuid As Guid) As Act.Framework.Notes.Note
        Try
            Dim lDataTable As New DataTable()
            Dim lcriteria As String

            lcriteria = "SELECT        CONTACT_NOTE.CONTACTID " & _
                        "FROM           CONTACT_NOTE WHERE        (CONTACT_NOTE.NOTEID = '" & NoteGuid.ToString() & "')"

            lDataTable = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Framework, lcriteria, "NOTE")

            If lDataTable.Rows.Count > 0 Then
                Dim lContact As Act.Framework.Contacts.Contact = Nothing
                ' The ID value is turned into a Guid through its string form; a value that is not
                ' a valid Guid throws, and the exception is rethrown.
                lContact = Contacts.GetContactByGuid(HostFramework, New Guid(lDataTable.Rows(0).Item("CONTACTID").ToString()))
                If Not lContact Is Nothing Then
                    Dim lNote As Act.Framework.Notes.Note

                    ' Walks the contact's notes until one's ID matches; the first match ends the
                    ' whole search.
                    For Each lNote In HostFramework.Notes.GetNotes(Nothing, lContact)
                        If lNote.ID = NoteGuid Then
                            Return lNote
                        End If
                    Next
                End If
            End If

            ' Reached when no contact link exists, the contact could not be loaded, or its notes
            ' did not contain the note.
            lcriteria = "SELECT        COMPANY_NOTE.COMPANYID " & _
                        "FROM           COMPANY_NOTE WHERE        (COMPANY_NOTE.NOTEID = '" & NoteGuid.ToString() & "')"

            lDataTable = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Framework, lcriteria, "NOTE")

            If lDataTable.Rows.Count > 0 Then
                Dim lCompany As Act.Framework.Companies.Company = Nothing
                lCompany = Companies.GetCompanyByGuid(HostFramework, New Guid(lDataTable.Rows(0).Item("COMPANYID").ToString()))
                If Not lCompany Is Nothing Then
                    Dim lNote As Act.Framework.Notes.Note

                    ' Unlike the contact lookup, this GetNotes overload takes an aggregation type,
                    ' and Union is passed together with Nothing and False.
                    For Each lNote In HostFramework.Notes.GetNotes(Nothing, lCompany, Act.Framework.ComponentModel.AggregationType.Union, Nothing, False)
                        If lNote.ID = NoteGuid Then
                            Return lNote
                        End If
                    Next
                End If
            End If

            lcriteria = "SELECT        GROUP_NOTE.GROUPID " & _
                       "FROM           GROUP_NOTE WHERE        (GROUP_NOTE.NOTEID = '" & NoteGuid.ToString() & "')"

            lDataTable = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Framework, lcriteria, "NOTE")

            If lDataTable.Rows.Count > 0 Then
                Dim lGroup As Act.Framework.Groups.Group = Nothing
                lGroup = Groups.GetGroupByGuid(HostFramework, New Guid(lDataTable.Rows(0).Item("GROUPID").ToString()))
                If Not lGroup Is Nothing Then
                    Dim lNote As Act.Framework.Notes.Note

                    For Each lNote In HostFramework.Notes.GetNotes(Nothing, lGroup, Act.Framework.ComponentModel.AggregationType.Union, Nothing, False)
                        If lNote.ID = NoteGuid Then
                            Return lNote
                        End If
                    Next
                End If
            End If

            lcriteria = "SELECT        OPPORTUNITY_NOTE.OPPORTUNITYID " & _
                    "FROM           OPPORTUNITY_NOTE WHERE        (OPPORTUNITY_NOTE.NOTEID = '" & NoteGuid.ToString() & "')"

            lDataTable = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Framework, lcriteria, "NOTE")

            If lDataTable.Rows.Count > 0 Then
                Dim lOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
                lOpportunity = Opportunities.GetOpportunityByGuid(HostFramework, New Guid(lDataTable.Rows(0).Item("OPPORTUNITYID").ToString()))
                If Not lOpportunity Is Nothing Then
                    Dim lNote As Act.Framework.Notes.Note

                    ' The opportunity overload is called without an aggregation argument.
                    For Each lNote In HostFramework.Notes.GetNotes(Nothing, lOpportunity, Nothing, False)
                        If lNote.ID = NoteGuid Then
                            Return lNote
                        End If
                    Next
                End If
            End If


            Return Nothing

        Catch ex As Exception
            Throw ex

        End Try
    End Function
#End Region

#Region " Merge Columns Methods "
    ''' <summary>
    ''' Forwards to the overload below with the arguments reordered.
    ''' </summary>
    Public Shared Function GetNotesMergeFields(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        Return GetNotesMergeFields(lShowColumnNames, HostFramework)
    End Function

    Public Shared Function GetNotesMergeFields(ByVal lShowColumnNames As Boolean, ByVal HostFramework As Act.Framework.ActFramework) As ArrayList
        ' Declared as Object, so Add is bound at run time; the value returned is still the
        ' ArrayList created here.
        Dim lRest As Object = New ArrayList()
        'Return the Note Fields
        Dim lFields() As Act.Framework.ComponentModel.DBFieldDescriptor

        lFields = HostFramework.Notes.GetFieldDescriptors()

        'loop through the notes fields
        Dim lFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
        Dim iCount As Integer

        For iCount = 0 To lFields.Length - 1
            ' Putting a DBFieldDescriptor into a NoteFieldDescriptor variable is a narrowing
            ' conversion checked at run time, so a descriptor of another type throws
            ' InvalidCastException out of the method.
            lFieldDescriptor = lFields(iCount)
            ' Descriptors without a display name are left out of the merge list.
            If Not lFieldDescriptor.DisplayName Is Nothing Then
                If lShowColumnNames Then
                    ' The label adds table and column to the display name, e.g. DisplayName
                    ' Created, TableName NOTE and ColumnName CREATEDATE give "Created
                    ' [NOTE.CREATEDATE]".
                    lRest.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(lFieldDescriptor.ColumnName, _
                                                                                 lFieldDescriptor.DisplayName & " [" & lFieldDescriptor.TableName & "." & lFieldDescriptor.ColumnName & "]", _
                                                                                 lFieldDescriptor.ColumnName, lFieldDescriptor.DisplayName, Nothing, lFieldDescriptor.TableName))
                Else
                    ' Same field entry, but the label is the display name alone.
                    lRest.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(lFieldDescriptor.ColumnName, _
                                                                                 lFieldDescriptor.DisplayName, _
                                                                                 lFieldDescriptor.ColumnName, lFieldDescriptor.DisplayName, Nothing, lFieldDescriptor.TableName))
                End If

            End If
        Next

        Return lRest
    End Function

#End Region

#Region " Field Descriptors "

    ''' <summary>
    ''' Resolves a loosely given field name to a note field descriptor, trying in order: fixed
    ''' aliases, display name, Name, column name, the data-member lookup, and finally the text after
    ''' a dot. The first step that finds a descriptor ends the search, and every comparison ignores
    ''' case.
    ''' </summary>
    Public Shared Function GetNoteFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As Act.Framework.ActFramework) As Act.Framework.Notes.NoteFieldDescriptor
        Try
            Dim lFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor = Nothing
            'Remove NOTE if is is in the column name
            If sFieldName.ToUpper.StartsWith("NOTE ") Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            'Look for CREATE_DATE - Not part of ACT Schema!
            If sFieldName.ToUpper = "CREATE_DATE" Then
                lFieldDescriptor = GetNoteFieldDescriptorByName(HostFramework, "CREATEDATE")
            End If
            'Look for EDIT_DATE - Not part of ACT Schema!
            If sFieldName.ToUpper = "EDIT_DATE" Then
                lFieldDescriptor = GetNoteFieldDescriptorByName(HostFramework, "EDITDATE")
            End If
            'Look for NOTE_DATE - Not part of ACT Schema!
            If sFieldName.ToUpper = "NOTE_DATE" Then
                lFieldDescriptor = GetNoteFieldDescriptorByName(HostFramework, "DISPLAYDATE")
            End If
            'Look for IS_PRIVATE - Not part of ACT Schema!
            If sFieldName.ToUpper = "IS_PRIVATE" Then
                lFieldDescriptor = GetNoteFieldDescriptorByName(HostFramework, "ISPRIVATE")
            End If
            'Look for NOTE - Not part of ACT Schema!
            If sFieldName.ToUpper = "NOTE" Then
                lFieldDescriptor = GetNoteFieldDescriptorByName(HostFramework, "NOTETEXT")
            End If
            'Look for RECORD_CREATOR - Not part of ACT Schema!
            If sFieldName.ToUpper = "RECORD_CREATOR" Then
                lFieldDescriptor = GetNoteFieldDescriptorByName(HostFramework, "CreateUserName")
            End If
            'Look for RECORD_MANAGER - Not part of ACT Schema!
            If sFieldName.ToUpper = "RECORD_MANAGER" Then
                lFieldDescriptor = GetNoteFieldDescriptorByName(HostFramework, "ManageUserName")
            End If


            'Try to get the note field descriptor
            'first try by display name
            If lFieldDescriptor Is Nothing Then
                ' Each lookup below runs only when every earlier one returned Nothing.
                lFieldDescriptor = GetNoteFieldDescriptorByDisplayName(HostFramework, sFieldName)
            Else
                Return lFieldDescriptor
            End If

            If lFieldDescriptor Is Nothing Then
                'Now try by name
                lFieldDescriptor = Notes.GetNoteFieldDescriptorByName(HostFramework, sFieldName)
            Else
                Return lFieldDescriptor
            End If

            If lFieldDescriptor Is Nothing Then
                'Now try by column name
                lFieldDescriptor = Notes.GetNoteFieldDescriptorByColumnName(HostFramework, sFieldName)
            Else
                Return lFieldDescriptor
            End If

            If lFieldDescriptor Is Nothing Then
                'Now try by Data Member name
                lFieldDescriptor = Notes.GetNoteFieldDescriptorByDataMember(HostFramework, sFieldName)
            Else
                Return lFieldDescriptor
            End If

            If lFieldDescriptor Is Nothing Then
                'lets try and split the field name
                Try
                    Dim sTable As String
                    Dim sColumn As String

                    ' Handles "TABLE.COLUMN" input by matching the text after the first dot as a
                    ' column name, e.g. "NOTE.NOTETEXT" looks up "NOTETEXT".
                    If sFieldName.IndexOf(".") <> -1 Then
                        sTable = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        sColumn = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If lFieldDescriptor Is Nothing Then
                            lFieldDescriptor = Notes.GetNoteFieldDescriptorByColumnName(HostFramework, sColumn)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Else
                Return lFieldDescriptor
            End If

            If lFieldDescriptor Is Nothing Then
                Return Nothing
            Else
                Return lFieldDescriptor
            End If

        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace intact.
            Throw

        End Try
    End Function


    ''' <summary>
    ''' Linear, case-insensitive scan of all note field descriptors; descriptors with no display
    ''' name are skipped, and the first match wins.
    ''' </summary>
    Public Shared Function GetNoteFieldDescriptorByDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As Act.Framework.Notes.NoteFieldDescriptor
        Dim lFields() As Act.Framework.ComponentModel.DBFieldDescriptor
        Dim lFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
        Dim iCount As Integer

        lFields = HostFramework.Notes.GetFieldDescriptors()

        'loop through the fields
        For iCount = 0 To lFields.Length - 1
            lFieldDescriptor = lFields(iCount)
            If lFieldDescriptor.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = lFieldDescriptor.DisplayName.ToUpper Then
                Return lFieldDescriptor
            End If
        Next

        Return Nothing
    End Function

    Public Shared Function GetNoteFieldDescriptorByName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Notes.NoteFieldDescriptor
        Dim lFields() As Act.Framework.ComponentModel.DBFieldDescriptor
        Dim lFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
        Dim iCount As Integer

        lFields = HostFramework.Notes.GetFieldDescriptors()

        'loop through the fields
        For iCount = 0 To lFields.Length - 1
            lFieldDescriptor = lFields(iCount)
            ' Matches on the descriptor's Name, case-insensitively; the first match wins and
            ' Nothing is returned if none does.
            If sColumnName.ToUpper = lFieldDescriptor.Name.ToUpper Then
                Return lFieldDescriptor
            End If
        Next

        Return Nothing
    End Function

    Public Shared Function GetNoteFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Notes.NoteFieldDescriptor
        Dim lFields() As Act.Framework.ComponentModel.DBFieldDescriptor
        Dim lFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
        Dim iCount As Integer

        lFields = HostFramework.Notes.GetFieldDescriptors()

        'loop through the fields
        For iCount = 0 To lFields.Length - 1
            lFieldDescriptor = lFields(iCount)
            ' Matches on ColumnName, case-insensitively; the first match wins and Nothing is
            ' returned if none does.
            If sColumnName.ToUpper = lFieldDescriptor.ColumnName.ToUpper Then
                Return lFieldDescriptor
            End If
        Next

        Return Nothing
    End Function


    Public Shared Function GetNoteFieldDescriptorByDataMember(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDatamember As String) As Act.Framework.Notes.NoteFieldDescriptor
        Dim lFields() As Act.Framework.ComponentModel.DBFieldDescriptor
        Dim lFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
        Dim iCount As Integer

        lFields = HostFramework.Notes.GetFieldDescriptors()

        'loop through the fields
        For iCount = 0 To lFields.Length - 1
            lFieldDescriptor = lFields(iCount)
            ' Matches the given text against the descriptor's Name, case-insensitively.
            If sDatamember.ToUpper = lFieldDescriptor.Name.ToUpper Then
                Return lFieldDescriptor
            End If
        Next

        Return Nothing
    End Function
#End Region


#Region " Column Layout "


    ''' <summary>
    ''' Adds a fixed set of note columns to the grid, with ID and type ID always hidden and the rest
    ''' shown according to lVisible, then sets grid lines and alternating row colors.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Date, "NOTE", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Date, "NOTE", "EDIT_DATE", "EDIT_DATE", "Edited", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Text, "NOTE", "NOTE", "NOTE", "Note", lVisible)
            ' The width and four-line wrap are applied only if a column with the key "NOTE NOTE"
            ' exists in the root table.
            If Not GridEx.RootTable.Columns("NOTE NOTE") Is Nothing Then
                GridEx.RootTable.Columns("NOTE NOTE").Width = 400
                GridEx.RootTable.Columns("NOTE NOTE").MaxLines = 4
            End If


            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Date, "NOTE", "NOTE_DATE", "NOTE_DATE", "Date", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.UniqueID, "NOTE", "NOTEID", "NOTEID", "ID", False)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Integer, "NOTE", "NOTETYPEID", "NOTETYPEID", "TypeID", False)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Boolean, "NOTE", "PRIVATE", "PRIVATE", "Private", lVisible)
            If Not GridEx.RootTable.Columns("NOTE PRIVATE") Is Nothing Then
                ' Sets the strings the checkbox column uses for its checked and unchecked values.
                GridEx.RootTable.Columns("NOTE PRIVATE").CheckBoxTrueValue = "Yes"
                GridEx.RootTable.Columns("NOTE PRIVATE").CheckBoxFalseValue = "No"
            End If
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.UniqueID, "NOTE", "RECORD_CREATOR", "RECORD_CREATOR", "Creator", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.UniqueID, "NOTE", "RECORD_MANAGER", "RECORD_MANAGER", "Manager", lVisible)
            GridEx.GridLines = Janus.Windows.GridEX.GridLines.Both
            GridEx.AlternatingRowFormatStyle.BackColor = System.Drawing.Color.MintCream
            GridEx.AlternatingColors = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds a hidden NOTEID column first, then one column per note field descriptor, passing its
    ''' Act! field type and its display name for all three name arguments; unlike the merge list,
    ''' descriptors without a display name are not filtered out.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Dim lFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.UniqueID, "NOTE", "NOTEID", "NOTEID", "NOTEID", False)
            Dim iCount As Integer
            Dim lFields() As Act.Framework.ComponentModel.DBFieldDescriptor
            lFields = HostFramework.Notes.GetFieldDescriptors()
            'loop through the notes fields
            For iCount = 0 To lFields.Length - 1
                lFieldDescriptor = lFields(iCount)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, lFieldDescriptor.ACTFieldType, "NOTE", _
                                                                        lFieldDescriptor.DisplayName, lFieldDescriptor.DisplayName, lFieldDescriptor.DisplayName, lVisible)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class

#End Region
