Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Notes

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
''' -----------------------------------------------------------------------------
''' Project	 : Common.Classes
''' Class	 : Notes
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' The <see cref="Classes">Classes</see> namespace is the all encompasing namespace
''' used by the most methods of all of the Gallanex.Common.Classes collections
''' of functions, subs and wrappers.
''' </summary>
''' -----------------------------------------------------------------------------
Public Class Notes


#Region "Notes Functions"

#Region "Get Notes Data Set and Notes Data Table"

  '''----------------------------------------------------------------------------
  ''' <summary>Get a DataTable Schema only the NotesEntity in the
  ''' specified database using the current offline connection string</summary>
  '''----------------------------------------------------------------------------
  Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As System.Data.DataTable
    ' CommandBehavior.SchemaOnly below means SELECT * returns column metadata only, so the result
    ' is an empty NOTE table with no rows read.
    Try
      'Make a sql command to get a DataTable with the structure
      '-only-fro the database table passed into the query
      Dim oSQLConnection As New OleDb.OleDbConnection
      Dim oSQLCommand As New OleDb.OleDbCommand
      oSQLConnection.ConnectionString = CurrentConnectionString
      oSQLConnection.Open()
      oSQLCommand.Connection = oSQLConnection
      oSQLCommand.CommandText = "SELECT * FROM NOTE"

      'Get a reader and read the schema of the specified table
      Dim oReader As OleDb.OleDbDataReader
      ' SchemaOnly asks the provider for the column layout without fetching rows, so the size of
      ' the NOTE table does not affect this call.
      oReader = oSQLCommand.ExecuteReader(CommandBehavior.SchemaOnly)
      Dim oSchemaTable As DataTable = oReader.GetSchemaTable()

      'Create a table to hold the columns
      Dim oDataTable As DataTable
      oDataTable = New DataTable("NOTE")

      Dim oColumns As New List(Of DataColumn)
      ' When no schema table comes back, the result is still a table named NOTE, but with no
      ' columns.
      If Not oSchemaTable Is Nothing Then

        'Loop through the corresponding schema datatable columns created above and populate
        '-the columncollection from the command object so that you can
        '-pass the dataset to a dataadapter, an opposed to the datareader
        '-which must stay open.
        For Each crRow As DataRow In oSchemaTable.Rows
          ' Each schema row describes one source column; ColumnName, DataType, IsUnique,
          ' AllowDBNull and IsAutoIncrement are standard schema table fields.
          Dim ColumnName As String = Convert.ToString(crRow("ColumnName"))

          'Create a new column
          Dim dc As New DataColumn(ColumnName, CType(crRow("DataType"), Type))

          'Set values in the columns autoincrement and unique props.
          'How these are set is a function of a particular type of database.
          dc.Unique = CBool(crRow("IsUnique"))
          ' Copying these flags makes the empty table apply the same uniqueness, null and
          ' auto-increment rules when rows are added later.
          dc.AllowDBNull = CBool(crRow("AllowDBNull"))
          dc.AutoIncrement = CBool(crRow("IsAutoIncrement"))

          'Add the columns to the list of columns in the future dataset
          oColumns.Add(dc)

          'Add a column to the datatable
          If oDataTable.Columns(ColumnName) Is Nothing Then oDataTable.Columns.Add(dc)
        Next
      End If

      'Close the reader and the connection
      oReader.Close()
      oSQLConnection.Close()

      'Return the datatable with no rows, just the columns of the schema of the underlying table
      Return oDataTable

    Catch ex As Exception

      Throw ex

    End Try
  End Function

  ''' <summary>
  ''' Returns the first row whose NOTEID matches, or Nothing when the dataset has no tables or no
  ''' rows.
  ''' </summary>
  Public Shared Function GetNoteByGuidDataRow(ByVal HostFramework As ActFramework, ByVal NoteGuid As System.Guid) As System.Data.DataRow
    Try
      'Declare local variables
      Dim DsEntity As DataSet
      ' The query text comes out as SELECT NOTE.* FROM NOTE WHERE (NOTEID =
      ' 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'). Each fragment after a keyword starts with spaces;
      ' without them the keywords would run together.
      Dim sWhereClause As String = String.Empty

      'Build the where clause based upon the entityID
      sWhereClause = "SELECT " _
                & "     NOTE.*  " _
                & "FROM" _
                & "       NOTE " _
                & "WHERE" _
                & "      (NOTEID = '" & NoteGuid.ToString & "')"

      'Now Get the dataset for later use in preview and form handling
      DsEntity = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.DehydratedObject, sWhereClause)


      ' If more than one row matches, only the first is returned.
      If DsEntity.Tables.Count > 0 Then
        If DsEntity.Tables(0).Rows.Count > 0 Then
          Return DsEntity.Tables(0).Rows(0)
        End If
      End If

      Return Nothing


    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Walks every note of every contact returned by GetContacts, so the cost grows with contacts
  ''' times notes. The first note with a matching ID is returned, or Nothing if none matches. Only
  ''' notes reached through those contacts are searched.
  ''' </summary>
  Public Shared Function GetNoteByGuid(ByVal HostFramework As ActFramework, ByVal NoteGuid As System.Guid) As Act.Framework.Notes.Note
    Try
      For Each oContact As Contact In HostFramework.Contacts.GetContacts(Nothing)
        For Each oNote As Note In HostFramework.Notes.GetNotes(Nothing, oContact)
          If (oNote.ID = NoteGuid) Then
            Return oNote
          End If
        Next
      Next
      Return Nothing


    Catch ex As Exception
      Throw ex
    End Try
  End Function

#End Region

#Region "Merge Codes"
  '''----------------------------------------------------------------------------
  ''' <summary>Get an ArrayList of Notes mergefields consisting of 
  ''' <see cref="Objects.ObjectMergeField">ObjectMergeField</see>'s
  ''' representing the column names of the notes entity.  This executes a
  ''' select distinct from the database and is overloaded with the
  ''' parameters necessary to perform the select as well as one that
  ''' accepts a <see cref="UI.ActGallanexForm">ActGallanexForm</see> so that
  ''' the mergefields can be applied automatically and a wait cursor can be
  ''' displayed during retreival.  This function also has a Boolean Parameter
  ''' that defines whether or not to use column names or display names.
  ''' </summary>
  '''----------------------------------------------------------------------------
  Public Shared Function GetNotesMergeFields(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean) As System.Collections.ArrayList

    Return GetNotesMergeFields(lShowColumnNames, HostFramework)
  End Function

  ''' <summary>
  ''' One merge field is made per descriptor that has a DisplayName, in descriptor order. Value is
  ''' the column name and AliasName is always Nothing. With column names shown, a descriptor named
  ''' Created on table NOTE, column CREATE_DATE, is labelled "Created [NOTE.CREATE_DATE]"; otherwise
  ''' it is labelled just "Created".
  ''' </summary>
  Public Shared Function GetNotesMergeFields(ByVal lShowColumnNames As Boolean, ByVal HostFramework As ActFramework) As System.Collections.ArrayList

    ' Typed As Object, so the Add calls below are bound at run time, which compiles only with
    ' Option Strict Off; the returned object is the ArrayList.
    Dim oMergeFields As Object = New ArrayList
    Dim aoNoteFieldDescriptors As DBFieldDescriptor() = HostFramework.Notes.GetFieldDescriptors()

    For i As Integer = 0 To aoNoteFieldDescriptors.Length - 1
      ' This narrows each DBFieldDescriptor to NoteFieldDescriptor; an element of any other type
      ' throws InvalidCastException.
      Dim oNoteFieldDescriptor As NoteFieldDescriptor = aoNoteFieldDescriptors(i)

      ' Descriptors without a display name are left out of the list.
      If Not oNoteFieldDescriptor.DisplayName Is Nothing Then
        If lShowColumnNames Then

          oMergeFields.Add(New Objects.ObjectMergeField(oNoteFieldDescriptor.ColumnName, _
                                                      oNoteFieldDescriptor.DisplayName & _
                                                      " [" & oNoteFieldDescriptor.TableName & "." & _
                                                      oNoteFieldDescriptor.ColumnName & _
                                                      "]", oNoteFieldDescriptor.ColumnName, _
                                                      oNoteFieldDescriptor.DisplayName, Nothing, _
                                                      oNoteFieldDescriptor.TableName))

        Else

          oMergeFields.Add(New Objects.ObjectMergeField(oNoteFieldDescriptor.ColumnName, _
                                                      oNoteFieldDescriptor.DisplayName, _
                                                      oNoteFieldDescriptor.ColumnName, _
                                                      oNoteFieldDescriptor.DisplayName, _
                                                      Nothing, oNoteFieldDescriptor.TableName))

        End If
      End If
    Next
    Return oMergeFields


  End Function

  '''-----------------------------------------------------------------------------
  ''' <summary>Gets a Noting FieldDescriptor using any of the Display Name,
  ''' Column Name, or Data Member Name</summary>
  '''-----------------------------------------------------------------------------
  Public Shared Function GetNoteFieldDescriptorByANY( _
    ByVal sFieldName As String, _
    ByVal HostFramework As ActFramework) As NoteFieldDescriptor
    ' Lookups run in a fixed order: display name, column name, data member name, then the part
    ' after the first dot as a column name. The first hit wins. A null field name throws at
    ' ToUpper, and the exception is rethrown.
    Try
      Dim oFieldDescriptor As NoteFieldDescriptor = Nothing

      'Try to clean up the fieldname if passed with the entity name
      '-attached to the fieldname separted by a space
      If sFieldName.ToUpper.StartsWith("NOTE ") = True Then
        ' Drops everything up to the first space, so "NOTE Is Private" becomes "Is Private". Only
        ' a leading "NOTE " in any case triggers this.
        sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
      End If

      'Try getting the column descriptor by any means necessary
      If oFieldDescriptor Is Nothing Then
        oFieldDescriptor = GetNoteFieldDescriptorByDisplayName(HostFramework, sFieldName)
      Else
        Return oFieldDescriptor
      End If

      If oFieldDescriptor Is Nothing Then
        oFieldDescriptor = GetNoteFieldDescriptorByColumnName(HostFramework, sFieldName)
      Else
        Return oFieldDescriptor
      End If

      If oFieldDescriptor Is Nothing Then
        oFieldDescriptor = GetNoteFieldDescriptorByDataMember(HostFramework, sFieldName)
      Else
        Return oFieldDescriptor
      End If

      If oFieldDescriptor Is Nothing Then

        Try
          ' "NOTE.CREATE_DATE" splits at the first dot into "NOTE" and "CREATE_DATE", and only the
          ' column part is matched. Any error in this step is swallowed and leaves the result
          ' Nothing.
          If Not sFieldName.IndexOf(".") = -1 Then
            Dim sTable As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
            Dim sCol As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
            If oFieldDescriptor Is Nothing Then oFieldDescriptor = GetNoteFieldDescriptorByColumnName(HostFramework, sCol)
          End If
        Catch ex As Exception
        End Try
      Else
        Return oFieldDescriptor
      End If

      If oFieldDescriptor Is Nothing Then
        Return Nothing
      Else
        Return oFieldDescriptor
      End If
    Catch ex As Exception
      Throw
    End Try

  End Function

  '''-----------------------------------------------------------------------------
  ''' <summary>Gets a Noting FieldDescriptor using DisplayName only</summary>
  '''-----------------------------------------------------------------------------
  Public Shared Function GetNoteFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As NoteFieldDescriptor
    For Each oNoteFieldDescriptor As NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors
      ' The match ignores case because both sides are upper-cased with the current culture. The
      ' first descriptor that matches wins.
      If oNoteFieldDescriptor.DisplayName IsNot Nothing AndAlso sDisplayName.ToUpper = oNoteFieldDescriptor.DisplayName.ToUpper Then
        Return oNoteFieldDescriptor
      End If
    Next
    Return Nothing
  End Function

  '''-----------------------------------------------------------------------------
  ''' <summary>Gets a Noting FieldDescriptor using ColumnName only</summary>
  '''-----------------------------------------------------------------------------
  Public Shared Function GetNoteFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As NoteFieldDescriptor
    For Each oNoteFieldDescriptor As NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors
      If sColumnName.ToUpper = oNoteFieldDescriptor.ColumnName.ToUpper Then
        Return oNoteFieldDescriptor
      End If
    Next
    Return Nothing
  End Function

  '''-----------------------------------------------------------------------------
  ''' <summary>Gets a Noting FieldDescriptor using DataMember only</summary>
  '''-----------------------------------------------------------------------------
  Public Shared Function GetNoteFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As NoteFieldDescriptor
    For Each oNoteFieldDescriptor As NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors
      If sDatamember.ToUpper = oNoteFieldDescriptor.Name.ToUpper Then
        Return oNoteFieldDescriptor
      End If
    Next
    Return Nothing
  End Function

#End Region

#Region "GridEx Functions"

  ''' <summary>
  ''' Adds a fixed set of NOTE columns. IS_PRIVATE, NOTEID and NOTETYPEID are always hidden whatever
  ''' lVisible says.
  ''' </summary>
  Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
    Try
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTime, "NOTE", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTime, "NOTE", "EDIT_DATE", "EDIT_DATE", "Edited", lVisible)
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Boolean, "NOTE", "IS_PRIVATE", "IS_PRIVATE", "Is Private", False)
      GridExFunctions.GridExColumnCreate(GridEx, CType(5, Act.Framework.Database.FieldDataType), "NOTE", "NOTE", "NOTE", "Note", lVisible)
      ' Width and line count are applied only when a column keyed "NOTE NOTE" exists, so a missing
      ' column is skipped instead of failing. The column is made 400 wide and shows up to 4 lines.
      If Not GridEx.RootTable.Columns("NOTE NOTE") Is Nothing Then
        GridEx.RootTable.Columns("NOTE NOTE").Width = 400
        GridEx.RootTable.Columns("NOTE NOTE").MaxLines = 4
      End If
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.DateTime, "NOTE", "NOTE_DATE", "NOTE_DATE", "Date", lVisible)
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "NOTE", "NOTE_TYPE", "NOTE_TYPE", "Type", lVisible)
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "NOTE", "NOTEID", "NOTEID", "ID", False)
      GridExFunctions.GridExColumnCreate(GridEx, CType(7, Act.Framework.Database.FieldDataType), "NOTE", "NOTETYPEID", "NOTETYPEID", "TypeID", False)
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Boolean, "NOTE", "PRIVATE", "PRIVATE", "Private", lVisible)
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "NOTE", "RECORD_CREATOR", "RECORD_CREATOR", "Creator", lVisible)
      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "NOTE", "RECORD_MANAGER", "RECORD_MANAGER", "Manager", lVisible)
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' A hidden NOTEID column comes first. After it, each descriptor adds one column, keyed and
  ''' captioned by its display name, in descriptor order.
  ''' </summary>
  Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
    Try

      GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.String, "NOTE", "NOTEID", "NOTEID", "NOTEID", False)

      For Each oNoteFieldDescriptor As NoteFieldDescriptor In HostFramework.Notes.GetFieldDescriptors

        GridExFunctions.GridExColumnCreate(GridEx, oNoteFieldDescriptor.ACTFieldType, "NOTE", _
                                oNoteFieldDescriptor.DisplayName, oNoteFieldDescriptor.DisplayName, oNoteFieldDescriptor.DisplayName, lVisible)

      Next
    Catch ex As Exception
      Throw

    End Try
  End Sub

#End Region

#End Region

End Class
