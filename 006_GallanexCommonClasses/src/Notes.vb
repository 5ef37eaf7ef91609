' Static helpers for notes in the Act framework: SQL reads against the NOTE table and its
' CONTACT_NOTE, COMPANY_NOTE, GROUP_NOTE and OPPORTUNITY_NOTE link tables, finding a live note
' object by its ID, translating loosely written field names into note field descriptors, and
' building merge-field lists and grid columns. Queries run through SQL.getSQLDataSet or
' getSQLDataTable on the primary partition, with each ID written into the SQL text as a Guid
' string. GetNoteFieldDescriptorByANY chains the four single-key descriptor lookups in a fixed
' order, and GetNotesMergeFields turns the same descriptors into ObjectMergeField items for the
' caller.
Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Transform

Imports Gallanex.Common.Utilities

Imports System.Data.OleDb

Imports Gallanex.Common.Components
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.Convert
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx.GridExFunctions


''' <summary>
''' Has only Shared members and no fields, so nothing is kept between calls and they may be made in
''' any order.
''' </summary>
Public Class Notes

#Region " Public Methods "

    ''' <summary>
    ''' Reads the CONTACTID of every CONTACT_NOTE row whose note is one of the given IDs, then
    ''' passes those contact IDs, with the caller's sort criteria, to Contacts.GetContactListByIDs.
    ''' A contact linked to more than one of the notes yields one ID per link.
    ''' </summary>
    Public Shared Function GetContactListByIDs(ByVal HostFramework As ActFramework, _
                                                    ByVal SortCriteria() As SortCriteria, _
                                                    ByVal ContactUserIDs() As System.Guid) As Act.Framework.Contacts.ContactList

        Try
            Dim sSelect As String = String.Empty

            ' Joins the IDs with OR. For IDs a and b the clause reads " CONTACT_NOTE.NOTEID =
            ' 'a' OR  CONTACT_NOTE.NOTEID = 'b'". An empty array gives a clause that matches no row.
            For Each C As Guid In ContactUserIDs
                sSelect &= IIf(sSelect <> "", " OR ", "") & " CONTACT_NOTE.NOTEID = '" & C.ToString & "'"
            Next

            ' Without a fallback the statement would end in a bare WHERE and fail to run.
            If sSelect = "" Then
                sSelect = " 1 = 0"
            End If

            sSelect = "SELECT CONTACT_NOTE.CONTACTID FROM CONTACT_NOTE WHERE " & sSelect

            Dim DS As DataSet = SQL.getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.PrimaryPartition, sSelect)

            ' Each kept row runs ReDim Preserve to GuidCounter + 1 slots, so after three kept rows
            ' the array has bounds 0 to 2 and exactly three elements.
            Dim GuidArray(0) As Guid
            Dim GuidCounter As Integer = 0

            For Each R As DataRow In DS.Tables(0).Rows

                ' A DBNull CONTACTID turns into empty text here, so such rows add no ID.
                If R(0).ToString <> String.Empty Then
                    ReDim Preserve GuidArray(GuidCounter)
                    ' Unboxes the column value, which must already come back as a Guid.
                    GuidArray(GuidCounter) = CType(R(0), Guid)
                    GuidCounter += 1
                End If

            Next

            Return Contacts.GetContactListByIDs(HostFramework, SortCriteria, GuidArray)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the ContactList the note object carries; a Nothing note throws on the property
    ''' access and the exception goes to the caller.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, _
                                       ByVal Note As Act.Framework.Notes.Note, _
                                       ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Return Note.ContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetContacts, returning the note's GroupList.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, _
                                     ByVal Note As Act.Framework.Notes.Note, _
                                     ByVal lReverseLookup As Boolean) As Act.Framework.Groups.GroupList
        Try
            Return Note.GroupList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern, returning the note's CompanyList.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, _
                                        ByVal Note As Act.Framework.Notes.Note, _
                                        ByVal lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList
        Try
            Return Note.CompanyList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern, returning the note's OpportunityList.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, _
                                            ByVal Note As Act.Framework.Notes.Note, _
                                            ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList
        Try
            Return Note.OpportunityList
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Opens its own OleDb connection from the given string and asks for the shape of NOTE without
    ''' reading any rows. It returns an empty DataTable named NOTE with one column per result
    ''' column, carrying that column's type, uniqueness, nullability and auto-increment flag.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable

        Dim CN As New OleDbConnection
        Dim ReaderSchemaLookup As OleDbDataReader = Nothing
        Try
            Dim Cmd As New OleDbCommand
            Dim DTSchemaLookup As DataTable

            CN.ConnectionString = CurrentConnectionString
            CN.Open()

            Cmd.Connection = CN
            ' The query runs with CommandBehavior.SchemaOnly below, so SELECT * returns column
            ' metadata only and no data rows are fetched.
            Cmd.CommandText = "SELECT * FROM NOTE"

            'perform the query
            ReaderSchemaLookup = Cmd.ExecuteReader(CommandBehavior.SchemaOnly)

            ' Each row of the schema table describes one result column; the loop reads its
            ' ColumnName, DataType, IsUnique, AllowDBNull and IsAutoIncrement entries.
            DTSchemaLookup = ReaderSchemaLookup.GetSchemaTable()

            Dim dtCore As New DataTable("NOTE")
            Dim schemaListRestricted As New List(Of DataColumn)

            If DTSchemaLookup IsNot Nothing Then

                For Each R As DataRow In DTSchemaLookup.Rows
                    Dim sColumnName As String = System.Convert.ToString(R("ColumnName"))
                    Dim column = New DataColumn(sColumnName, CType(R("DataType"), Type))
                    column.Unique = CType(R("IsUnique"), Boolean)
                    column.AllowDBNull = CType(R("AllowDBNull"), Boolean)
                    column.AutoIncrement = CType(R("IsAutoIncrement"), Boolean)
                    schemaListRestricted.Add(column)

                    ' Adding a second column with a name already in the table would throw
                    ' DuplicateNameException, so a repeated name keeps the first column.
                    If dtCore.Columns(sColumnName) Is Nothing Then
                        dtCore.Columns.Add(column)
                    End If

                Next

            End If

            ReaderSchemaLookup.Close()
            CN.Close()

            Return dtCore

        Catch ex As Exception
            Throw ex
        Finally
            ' Finally runs on both paths: after a normal return it closes the reader and
            ' connection again, and when the query throws it releases them.
            If ReaderSchemaLookup IsNot Nothing Then ReaderSchemaLookup.Close()
            CN.Close()
        End Try

    End Function

#Region " GetNoteByGuid "

    ''' <summary>
    ''' Returns the first NOTE row whose NOTEID equals the given ID, with every NOTE column, or
    ''' Nothing when the query returns no table or no row.
    ''' </summary>
    Public Shared Function GetNoteByGuidDataRow(ByVal HostFramework As Act.Framework.ActFramework, _
                                                            ByVal NoteGuid As Guid) As DataRow
        Try
            Dim DS As DataSet
            Dim sSelect As String = String.Empty

            sSelect = "SELECT " & _
                      "     NOTE.* " & _
                      " FROM " & _
                      "      NOTE" & _
                      " WHERE " & _
                      "     (NOTEID = '" & NoteGuid.ToString & "')"

            DS = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.PrimaryPartition, sSelect)

            ' Both counts are checked so an empty DataSet and an empty table both end in the
            ' Nothing below.
            If DS.Tables.Count > 0 Then
                If DS.Tables(0).Rows.Count > 0 Then
                    Return DS.Tables(0).Rows(0)
                End If
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the framework Note object for an ID by way of the record it is attached to. It tries
    ''' contacts, then companies, groups and opportunities: for each, it reads the linked record's
    ''' ID from the link table, loads that record and scans its notes for the one with the same ID.
    ''' The first match found is returned; Nothing means no link table led to the note.
    ''' </summary>
    Public Shared Function GetNoteByGuid(ByVal HostFramework As ActFramework, _
                                 ByVal NoteGuid As Guid) As Act.Framework.Notes.Note

        Try


            Dim DT As New DataTable
            Dim sSelect As String

            sSelect = "SELECT " & _
                  "       CONTACT_NOTE.CONTACTID " & _
                  " FROM " & _
                  "       CONTACT_NOTE " & _
                  " WHERE " & _
                  "       (CONTACT_NOTE.NOTEID = '" & NoteGuid.ToString & "')"

            DT = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.PrimaryPartition, sSelect, "NOTE")

            ' Only the first link row is used, so for a note shared by several contacts the search
            ' goes through whichever contact the query returns first.
            If DT.Rows.Count > 0 Then

                Dim oContact As Act.Framework.Contacts.Contact = Nothing

                ' The ID is parsed from its text form; a value that is not a Guid string throws
                ' FormatException, which the outer Catch rethrows.
                oContact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(DT.Rows(0).Item("CONTACTID").ToString))

                If Not oContact Is Nothing Then

                    ' GetNotes lists every note of the contact, and comparing IDs picks out the
                    ' requested one. If it is not among them, the search moves on to companies.
                    For Each MyNote As Act.Framework.Notes.Note In CType(HostFramework.Notes.GetNotes(Nothing, oContact), Act.Shared.Collections.DataList)
                        If MyNote.ID = NoteGuid Then
                            Return MyNote
                        End If
                    Next

                End If
            End If

            ' Company

            sSelect = "SELECT " & _
                      "       COMPANY_NOTE.COMPANYID " & _
                      " FROM " & _
                      "       COMPANY_NOTE" & _
                      " WHERE " & _
                      "       (COMPANY_NOTE.NOTEID = '" & NoteGuid.ToString & "')"

            ' Reached only when the contact step returned nothing; the group and opportunity steps
            ' below follow the same pattern, in that order.
            DT = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.PrimaryPartition, sSelect, "NOTE")

            If DT.Rows.Count > 0 Then
                Dim oC As Act.Framework.Companies.Company = Nothing

                oC = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(DT.Rows(0).Item("COMPANYID").ToString))

                If Not oC Is Nothing Then
                    For Each MyNote As Act.Framework.Notes.Note In CType(HostFramework.Notes.GetNotes(Nothing, oC), Act.Shared.Collections.DataList)
                        If MyNote.ID = NoteGuid Then
                            Return MyNote
                        End If
                    Next
                End If
            End If

            ' Group
            sSelect = "SELECT " & _
                      "       GROUP_NOTE.GROUPID " & _
                      " FROM " & _
                      "       GROUP_NOTE" & _
                      " WHERE " & _
                      "       (GROUP_NOTE.NOTEID = '" & NoteGuid.ToString & "')"

            DT = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.PrimaryPartition, sSelect, "NOTE")

            If DT.Rows.Count > 0 Then
                Dim oG As Act.Framework.Groups.Group = Nothing
                oG = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(DT.Rows(0).Item("GROUPID").ToString))

                If Not oG Is Nothing Then
                    For Each MyNote As Act.Framework.Notes.Note In CType(HostFramework.Notes.GetNotes(Nothing, oG), Act.Shared.Collections.DataList)
                        If MyNote.ID = NoteGuid Then
                            Return MyNote
                        End If
                    Next
                End If
            End If

            ' Opportunities
            sSelect = "SELECT " & _
                      "       OPPORTUNITY_NOTE.OPPORTUNITYID " & _
                      " FROM " & _
                      "       OPPORTUNITY_NOTE" & _
                      " WHERE " & _
                      "       (OPPORTUNITY_NOTE.NOTEID = '" & NoteGuid.ToString & "')"

            DT = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.PrimaryPartition, sSelect, "NOTE")

            If DT.Rows.Count > 0 Then
                Dim oO As Act.Framework.Opportunities.Opportunity = Nothing
                oO = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(DT.Rows(0).Item("OPPORTUNITYID").ToString))

                If Not oO Is Nothing Then
                    For Each MyNote As Act.Framework.Notes.Note In CType(HostFramework.Notes.GetNotes(Nothing, oO), Act.Shared.Collections.DataList)
                        If MyNote.ID = NoteGuid Then
                            Return MyNote
                        End If
                    Next
                End If
            End If

            ' Also reached for a note with no row in any of the four link tables.
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Forwards to the two-argument overload below.
    ''' </summary>
    Public Shared Function GetNotesMergeFields(ByVal HostApplication As Act.UI.ActApplication, _
                                   ByVal HostFramework As Act.Framework.ActFramework, _
                                   ByVal lShowColumnNames As Boolean) As System.Collections.ArrayList
        Return GetNotesMergeFields(lShowColumnNames, HostFramework)
    End Function


    ''' <summary>
    ''' Builds one ObjectMergeField per note field descriptor that has a display name. Value and
    ''' ColumnName both hold the column name, DisplayName holds the display name and AliasName is
    ''' Nothing. Name is the display name alone, or with lShowColumnNames the display name followed
    ''' by table and column: for display name Date, table T and column C, Name reads "Date [T.C]".
    ''' </summary>
    Public Shared Function GetNotesMergeFields(ByVal lShowColumnNames As Boolean, ByVal HostFramework As Act.Framework.ActFramework) As System.Collections.ArrayList

        Dim Fields As New ArrayList
        Dim DescriptorArrayList As Act.Framework.ComponentModel.DBFieldDescriptor() = HostFramework.Notes.GetFieldDescriptors()
        ' The loop variable casts each element of the DBFieldDescriptor array to
        ' NoteFieldDescriptor; an element of another type would throw InvalidCastException.
        For Each FieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor In DescriptorArrayList
            ' Descriptors without a display name are left out of the list.
            If Not FieldDescriptor.DisplayName Is Nothing Then
                If lShowColumnNames Then
                    Fields.Add(New Objects.ObjectMergeField(FieldDescriptor.ColumnName, _
                                                   FieldDescriptor.DisplayName & " [" & FieldDescriptor.TableName & "." & FieldDescriptor.ColumnName & "]", _
                                                   FieldDescriptor.ColumnName, _
                                                   FieldDescriptor.DisplayName, Nothing, _
                                                   FieldDescriptor.TableName))
                Else
                    Fields.Add(New Objects.ObjectMergeField(FieldDescriptor.ColumnName, _
                                                   FieldDescriptor.DisplayName, _
                                                   FieldDescriptor.ColumnName, _
                                                   FieldDescriptor.DisplayName, Nothing, _
                                                   FieldDescriptor.TableName))
                End If
            End If
        Next

        Return Fields

    End Function

#End Region

    ''' <summary>
    ''' Resolves a loosely written note field name to its descriptor. It first strips a leading
    ''' "NOTE " and then a leading "TBL_NOTE.", and maps seven fixed names to descriptor names.
    ''' Failing that, it tries display name, Name, column name and data member in that order, and
    ''' finally the part after the first dot as a column name. The first step that finds a
    ''' descriptor returns it; Nothing comes back when none does.
    ''' </summary>
    Public Shared Function GetNoteFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As Act.Framework.Notes.NoteFieldDescriptor
        Try
            Dim oFieldDesc As Act.Framework.Notes.NoteFieldDescriptor = Nothing

            If sFieldName.ToUpper.StartsWith("NOTE ") Then
                ' IndexOf finds the space of the prefix itself, so "Note Create_Date" becomes
                ' "Create_Date".
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            If sFieldName.ToUpper.StartsWith("TBL_NOTE.") Then
                ' 9 is the length of "TBL_NOTE.". Both strips can apply in turn: "NOTE TBL_NOTE.X"
                ' ends as "X".
                sFieldName = sFieldName.Substring(9)
            End If

            ' Each of these tests compares the same upper-cased name, so at most one of them
            ' fires. For example "Note Note" is cut to "Note" above and then maps to the NOTETEXT
            ' descriptor name.
            If sFieldName.ToUpper = "CREATE_DATE" Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, "CREATEDATE")
            End If

            If sFieldName.ToUpper = "EDIT_DATE" Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, "EDITDATE")
            End If

            If sFieldName.ToUpper = "NOTE_DATE" Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, "DISPLAYDATE")
            End If

            If sFieldName.ToUpper = "IS_PRIVATE" Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, "ISPRIVATE")
            End If

            If sFieldName.ToUpper = "NOTE" Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, "NOTETEXT")
            End If

            If sFieldName.ToUpper = "RECORD_CREATOR" Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, "CreateUserName")
            End If

            If sFieldName.ToUpper = "RECORD_MANAGER" Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, "ManageUserName")
            End If

            ' A descriptor from the name map returns here; otherwise each following step runs only
            ' while the result is still Nothing.
            If oFieldDesc Is Nothing Then
                oFieldDesc = GetNoteFieldDescriptorByDisplayName(HostFramework, sFieldName)
            Else
                Return oFieldDesc
            End If

            If oFieldDesc Is Nothing Then
                oFieldDesc = GetNoteFieldDescriptorByName(HostFramework, sFieldName)
            Else
                Return oFieldDesc
            End If

            If oFieldDesc Is Nothing Then
                oFieldDesc = GetNoteFieldDescriptorByColumnName(HostFramework, sFieldName)
            Else
                Return oFieldDesc
            End If

            If oFieldDesc Is Nothing Then
                oFieldDesc = GetNoteFieldDescriptorByDataMember(HostFramework, sFieldName)
            Else
                Return oFieldDesc
            End If

            If oFieldDesc Is Nothing Then
                Try
                    ' For a dotted name such as "T.Y", only "Y" is looked up by column name; an
                    ' exception in this step is caught and the result stays Nothing.
                    If sFieldName.IndexOf(".") <> -1 Then
                        Dim sTableName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim sColumnName As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                        If oFieldDesc Is Nothing Then
                            oFieldDesc = GetNoteFieldDescriptorByColumnName(HostFramework, sColumnName)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Else
                Return oFieldDesc
            End If

            If oFieldDesc Is Nothing Then
                Return Nothing
            Else
                Return oFieldDesc
            End If
        Catch ex As Exception
            ' Rethrows the caught exception unchanged, for example a NullReferenceException when
            ' sFieldName is Nothing.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive, and the first match wins. A descriptor whose DisplayName is Nothing
    ''' is skipped.
    ''' </summary>
    Public Shared Function GetNoteFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As Act.Framework.Notes.NoteFieldDescriptor
        For Each oFD As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors()
            If oFD.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = oFD.DisplayName.ToUpper Then
                Return oFD
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Case-insensitive match on the descriptor's Name; the first match wins, and Nothing means
    ''' none matched.
    ''' </summary>
    Public Shared Function GetNoteFieldDescriptorByName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Act.Framework.Notes.NoteFieldDescriptor
        For Each oFD As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors()
            If sColumnName.ToUpper = oFD.Name.ToUpper Then
                Return oFD
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same as GetNoteFieldDescriptorByName but compared against ColumnName.
    ''' </summary>
    Public Shared Function GetNoteFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Act.Framework.Notes.NoteFieldDescriptor
        For Each oFD As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors()
            If sColumnName.ToUpper = oFD.ColumnName.ToUpper Then
                Return oFD
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Compares against Name, case-insensitively, and returns the first match or Nothing.
    ''' </summary>
    Public Shared Function GetNoteFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As Act.Framework.Notes.NoteFieldDescriptor
        For Each oFD As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors()
            If sDatamember.ToUpper = oFD.Name.ToUpper Then
                Return oFD
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Adds a fixed set of nine note columns to the grid through GridExColumnCreate, passing for
    ''' each a field type, table name NOTE, two name arguments, a caption and a visibility flag. It
    ''' then formats the note text and private columns and turns on grid lines and alternating row
    ''' colors. lVisible sets the visibility of every column except the ID and type columns.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        Try

            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Time, _
                                                  "NOTE", "CREATE_DATE", _
                                                  "CREATE_DATE", _
                                                  "Created", _
                                                   lVisible)

            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Time, _
                                                  "NOTE", "EDIT_DATE", _
                                                  "EDIT_DATE", _
                                                  "Edited", _
                                                   lVisible)

            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Memo, _
                              "NOTE", "NOTE", _
                              "NOTE", _
                              "Note", _
                               lVisible)

            ' Looks up the column just created by the key table, space, column; the check skips
            ' the width of 400 and the four-line limit when no column has that key. This must come
            ' after the column is created.
            If Not GridEx.RootTable.Columns("NOTE NOTE") Is Nothing Then
                GridEx.RootTable.Columns("NOTE NOTE").Width = 400
                GridEx.RootTable.Columns("NOTE NOTE").MaxLines = 4
            End If

            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Time, _
                              "NOTE", "NOTE_DATE", _
                              "NOTE_DATE", _
                              "Date", _
                               lVisible)

            ' The ID and type columns are created hidden whatever lVisible says.
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Text, _
                                                  "NOTE", "NOTEID", _
                                                  "NOTEID", _
                                                  "ID", _
                                                   False)

            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Lookup, _
                                                  "NOTE", "NOTETYPEID", _
                                                  "NOTETYPEID", _
                                                  "TypeID", _
                                                   False)

            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.YesNo, _
                                      "NOTE", "PRIVATE", _
                                      "PRIVATE", _
                                      "Private", _
                                       lVisible)

            ' Sets the values the checkbox column treats as checked and unchecked to "Yes" and
            ' "No".
            If Not GridEx.RootTable.Columns("NOTE PRIVATE") Is Nothing Then
                GridEx.RootTable.Columns("NOTE PRIVATE").CheckBoxTrueValue = "Yes"
                GridEx.RootTable.Columns("NOTE PRIVATE").CheckBoxFalseValue = "No"
            End If
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Text, _
                              "NOTE", "RECORD_CREATOR", _
                              "RECORD_CREATOR", _
                              "Creator", _
                               lVisible)

            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Text, _
                              "NOTE", "RECORD_MANAGER", _
                              "RECORD_MANAGER", _
                              "Manager", _
                               lVisible)

            ' Grid-wide styling: lines in both directions and MintCream on alternate rows.
            GridEx.GridLines = Janus.Windows.GridEX.GridLines.Both
            GridEx.AlternatingRowFormatStyle.BackColor = System.Drawing.Color.MintCream
            GridEx.AlternatingColors = True

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Adds a hidden NOTEID column, then one column per note field descriptor. Each uses the
    ''' descriptor's field type and its display name in both name arguments and the caption;
    ''' lVisible sets the visibility of the descriptor columns only.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        Try
            GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Text, _
                                          "NOTE", "NOTEID", _
                                          "NOTEID", _
                                          "NOTEID", _
                                           False)

            For Each FieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors()

                GridExColumnCreate(GridEx, FieldDescriptor.ACTFieldType, _
                                                  "NOTE", FieldDescriptor.DisplayName, _
                                                  FieldDescriptor.DisplayName, _
                                                  FieldDescriptor.DisplayName, _
                                                   lVisible)
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

End Class
