' Shared helpers connect group records from the Act framework to ADO.NET tables, field-descriptor
' lookups, merge-field lists, formatted text values and Janus GridEX columns.
' GetDataTableSchemaOnly reads the column schema of the GROUP table through OleDb and builds an
' empty DataTable. PopulateGroupDataRow fills rows of such a table from a group, using the
' framework's field descriptors and an optional column-name prefix. The lookup functions all scan
' the framework's group field descriptors with case-insensitive matching, and GetTableValue uses
' one of them to turn a single field into display text. No state is kept between calls; each
' member receives the framework instance or a connection string as an argument.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit.Data
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes.Objects

Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Groups
Imports Gallanex.Common.Toolkit

Public Class Groups


#Region "Helper Functions"

    ''' <summary>
    ''' Builds an empty DataTable named GROUP whose columns mirror the result of SELECT * FROM
    ''' [GROUP], carrying over the provider's type, uniqueness, nullability and auto-increment
    ''' flags. No data rows are fetched because the reader runs with CommandBehavior.SchemaOnly.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable

        Try

            'Get the SQL Command
            Using cConnection As OleDbConnection = New OleDbConnection()
            Dim cCommand As OleDbCommand = New OleDbCommand()
            cConnection.ConnectionString = CurrentConnectionString
            cConnection.Open()
            cCommand.Connection = cConnection
            ' GROUP is a reserved word in SQL, so the table name must be bracketed for the query
            ' to parse.
            cCommand.CommandText = "SELECT * FROM [GROUP]"

            'Set up the database reader
            Dim reader As OleDbDataReader = cCommand.ExecuteReader(CommandBehavior.SchemaOnly)
            ' GetSchemaTable returns one row per result column, and its ColumnName, DataType,
            ' IsUnique, AllowDBNull and IsAutoIncrement fields drive the copy below. It can return
            ' Nothing, so the loop is guarded and dt then comes back with no columns.
            Dim table As DataTable = reader.GetSchemaTable()

            ' Convert database schema to a GroupData table schema.
            Dim dt As DataTable = New DataTable("GROUP")
            Dim alColumns As List(Of DataColumn) = New List(Of DataColumn)

            If Not table Is Nothing Then
                For Each r As DataRow In table.Rows
                    Dim column As String = Convert.ToString(r("ColumnName"))
                    Dim col As DataColumn = New DataColumn(column, CType(r("DataType"), System.Type))

                    col.Unique = CBool(r("IsUnique"))
                    col.AllowDBNull = CBool(r("AllowDBNull"))
                    col.AutoIncrement = CBool(r("IsAutoIncrement"))
                    alColumns.Add(col)
                    ' When a column name repeats, only the first column with that name is added,
                    ' because adding a second DataColumn of the same name to dt would throw.
                    If dt.Columns(column) Is Nothing Then dt.Columns.Add(col)
                Next
            End If
            ' The Using block disposes the connection even if an earlier step throws; these Close
            ' calls release the reader and connection on the normal path before the table is
            ' returned.
            reader.Close()
            cConnection.Close()
            Return dt
            End Using

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Copies each field the framework describes into cRow under the column name TablePrefix &amp;
    ''' ColumnName, so the same code can fill a plain GROUP table (empty prefix) or a wider table
    ''' whose group columns carry a prefix. Errors are logged, not thrown: a bad field is logged and
    ''' the loop moves on, while an error outside the loop, such as a Nothing group, is logged and
    ''' leaves the row partly filled. RTFBox serves only as the surface for converting rich text.
    ''' </summary>
    Public Shared Sub PopulateGroupDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal Group As Act.Framework.Groups.Group, ByRef cRow As DataRow, ByVal TablePrefix As String, ByVal RTFBox As System.Windows.Forms.RichTextBox)

        Try
            If Group Is Nothing Then Throw New Exception("PopulateGroupDataRow - Group can not be empty")

            '----------------------------------------------------------------
            ' Set the values for the standard fields
            '----------------------------------------------------------------
            For Each cField As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                Try
                    ' Fields whose value is Nothing are skipped, so their column keeps its current
                    ' value, which is DBNull on a freshly created row.
                    If Not cField.GetValue(Group) Is Nothing Then
                        Dim FieldDataType As Act.Framework.Database.FieldDataType = cField.ACTFieldType

                        ' Fields of type 5 are passed through RTF.ConvertRTFtoTXT with the
                        ' supplied RichTextBox before storing. This branch and the next write
                        ' without checking that the column exists; a missing column throws, and
                        ' the inner Catch logs it.
                        If FieldDataType = CType(5, Database.FieldDataType) Then
                            cRow.Item(TablePrefix & cField.ColumnName) = RTF.ConvertRTFtoTXT(CType(cField.GetValue(Group), String), RTFBox)

                        ElseIf FieldDataType = CType(14, Database.FieldDataType) Then
                            ' For type 14 the value's Save method is called late-bound with a
                            ' stream and the Bmp format, so the value must expose such a method;
                            ' the column receives a Byte array holding the stream's contents.
                            Using cMemoryStream As New System.IO.MemoryStream()
                                ' The value is saved as a bitmap into memory, and the stream's
                                ' bytes are stored in the row column.
                                cField.GetValue(Group).Save(cMemoryStream, System.Drawing.Imaging.ImageFormat.Bmp)
                                cRow.Item(TablePrefix & cField.ColumnName) = cMemoryStream.ToArray()
                            End Using

                        Else
                            ' Columns that the target table lacks are skipped without error, so a
                            ' row may hold only a subset of the group's fields.
                            If Not cRow.Table.Columns(TablePrefix & cField.ColumnName) Is Nothing Then
                                cRow.Item(TablePrefix & cField.ColumnName) = cField.GetValue(Group)
                            Else
                                'Ignore this field
                            End If

                        End If
                    End If

                Catch ex As Exception
                    ' Logging per field keeps one failing field from stopping the copy of the
                    ' rest.
                    LogError.Write(ex, "PopulateGroupDataRow:cField")

                End Try
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateGroupDataRow")

        End Try

    End Sub


    ''' <summary>
    ''' Opens the group selection dialog with cGroupList preselected and returns the dialog's
    ''' SelectedGroups only when the user confirms with OK. Any other dialog result returns Nothing,
    ''' so a caller must treat Nothing as a cancel and not as an empty selection.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal sEntityName As String) As Act.Framework.Groups.GroupList
        Try
            Dim SGS As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, sEntityName)
            SGS.SelectedGroups = cGroupList
            SGS.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.GROUPS

            If SGS.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return SGS.SelectedGroups
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex

        End Try

    End Function

#End Region

#Region "Field Descriptors"

    ''' <summary>
    ''' Resolves a field name in several accepted forms. A leading "GROUP " (checked
    ''' case-insensitively) is removed up to the first space, and a leading "TBL_GROUP." is removed.
    ''' The rest is then tried as alias, display name, column name and data member, in that order,
    ''' and the first match wins. Example: "TBL_GROUP.CREATE_DATE" loses its 10-character prefix,
    ''' and "CREATE_DATE" is then tried as alias, display name and column name. If nothing matches,
    ''' the result is Nothing; a Nothing sFieldName throws at ToUpper.
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As Act.Framework.ActFramework) As GroupFieldDescriptor
        Try
            Dim cFieldDescriptor As GroupFieldDescriptor = Nothing


            'Remove the table name if it's in there ("GROUP CREATE_DATE" is passed)
            If sFieldName.ToUpper.StartsWith("GROUP ") = True Then sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)

            'Remove the table name if it's in there ("TBL_GROUP.CREATE_DATE" is passed)
            If sFieldName.ToUpper.StartsWith("TBL_GROUP.") = True Then sFieldName = sFieldName.Substring(10)

            ' Each step runs only while nothing has been found yet; the Else branches return as
            ' soon as an earlier step has matched. Because of this order, an alias that equals
            ' another field's display name resolves to the aliased field.
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetGroupFieldDescriptorByAlias(HostFramework, sFieldName) Else Return cFieldDescriptor
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, sFieldName) Else Return cFieldDescriptor
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetGroupieldDescriptorByColumnName(HostFramework, sFieldName) Else Return cFieldDescriptor
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, sFieldName) Else Return cFieldDescriptor


            ' Fallback for dotted names with another table prefix: the text after the first dot is
            ' matched as a column name, e.g. "OTHER.GROUP_NAME" is tried as "GROUP_NAME".
            ' Exceptions raised in this fallback are swallowed, and the result stays Nothing.
            If cFieldDescriptor Is Nothing Then
                Try
                    If sFieldName.IndexOf(".") <> -1 Then
                        Dim sTableName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim sColumnName As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetGroupFieldDescriptorByColumnName(HostFramework, sColumnName)
                    End If

                    If cFieldDescriptor Is Nothing Then
                        If sFieldName.StartsWith("GROUP ") = True Then cFieldDescriptor = GetGroupFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                    End If

                    If cFieldDescriptor Is Nothing Then
                        If sFieldName.StartsWith("GROUP ") = True Then cFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                    End If

                    If cFieldDescriptor Is Nothing Then
                        If sFieldName.StartsWith("GROUP ") = True Then cFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                    End If

                Catch ex As Exception
                End Try

            Else
                Return cFieldDescriptor
            End If

            If cFieldDescriptor Is Nothing Then Return Nothing Else Return cFieldDescriptor

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Returns an GroupFieldDescriptor on the passed in ColumnName. 
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As GroupFieldDescriptor
        ' Matching is case-insensitive because both sides are upper-cased; when several
        ' descriptors share a column name, the first one in framework order is returned.
        For Each cFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If sColumnName.ToUpper = cFieldDescriptor.ColumnName.ToUpper Then
                Return cFieldDescriptor
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an GroupFieldDescriptor on the passed in Alias. 
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByAlias(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAlias As String) As GroupFieldDescriptor
        ' Descriptors without an alias are skipped, so only fields that carry an alias can match
        ' here.
        For Each cFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If Not cFieldDescriptor.Alias Is Nothing Then
                If sAlias.ToUpper = cFieldDescriptor.Alias.ToUpper Then
                    Return cFieldDescriptor
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an GroupFieldDescriptor on the passed in DisplayName. 
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As GroupFieldDescriptor
        For Each cFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            ' AndAlso short-circuits, so ToUpper is never called on a descriptor that has no
            ' display name.
            If Not cFieldDescriptor.DisplayName Is Nothing AndAlso sDisplayName.ToUpper = cFieldDescriptor.DisplayName.ToUpper Then
                Return cFieldDescriptor
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an GroupFieldDescriptor on the passed in Datamember. 
    ''' </summary>
    Public Shared Function GetGroupFieldDescriptorByDataMember(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDatamember As String) As GroupFieldDescriptor
        For Each cFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            ' Compares against the descriptor's Name property; GetTableValue and
            ' GetGroupFieldDescriptorByANY both depend on this lookup.
            If sDatamember.ToUpper = cFieldDescriptor.Name.ToUpper Then
                Return cFieldDescriptor
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an GroupFieldDescriptor on the passed in Group's Core column name. 
    ''' </summary>
    Public Shared Function GetGroupieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As GroupFieldDescriptor
        ' Compares against ColumnName despite the parameter name, exactly like
        ' GetGroupFieldDescriptorByColumnName; GetGroupFieldDescriptorByANY calls this variant for
        ' its third step.
        For Each cFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If sDisplayName.ToUpper = cFieldDescriptor.ColumnName.ToUpper Then
                Return cFieldDescriptor
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "Get Group -> Final"

    Public Shared Function GetGroupListByIDs(ByVal HostFramework As Act.Framework.ActFramework, ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, ByVal GroupsKeys() As Guid) As Act.Framework.Groups.GroupList
        ' Forwards the call unchanged; GetGroupByGuid shows that SortCriteria may be passed as
        ' Nothing.
        Return HostFramework.Groups.GetGroupsByID(SortCriteria, GroupsKeys)
    End Function

    Public Shared Function GetGroupByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal Guid As Guid) As Act.Framework.Groups.Group
        Try
            ' Queries with a one-element key array and returns the first group found, or Nothing
            ' when there is none. Any exception is logged, and the function then ends without a
            ' Return, so Visual Basic returns Nothing.
            Dim Groups As Act.Framework.Groups.GroupList = HostFramework.Groups.GetGroupsByID(Nothing, New Guid() {Guid})
            If Groups.Count > 0 Then
                Return Groups.Item(0)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetGroupByGuid")

        End Try

    End Function


#End Region


#Region "Merge Fields"

    ''' <summary>
    ''' Overload with the arguments in the other order; it forwards to the version below.
    ''' </summary>
    Public Shared Function GetGroupMergeFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        Return GetGroupMergeFields(lShowColumnNames, HostFramework)
    End Function

    ''' <summary>
    ''' Builds one ObjectMergeField per descriptor that has a display name. When lShowColumnNames is
    ''' set, the label also shows where the field is stored: display name "Name", table "T" and
    ''' column "C" give the label "Name [T.C]"; otherwise the label is just "Name".
    ''' </summary>
    Public Shared Function GetGroupMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As ArrayList
        Dim ret As New ArrayList()

        '----------------------------------------
        ' Standard Fields
        '----------------------------------------
        For Each cField As Act.Framework.Groups.GroupFieldDescriptor In ACTFM.Groups.GetFieldDescriptors
            ' Descriptors without a display name are left out of the merge list entirely.
            If Not cField.DisplayName Is Nothing Then
                If lShowColumnNames Then
                    ret.Add(New ObjectMergeField(cField.ColumnName, cField.DisplayName & " [" & cField.TableName & "." & cField.ColumnName & "]", cField.ColumnName, cField.DisplayName, cField.Alias, cField.TableName))
                Else
                    ret.Add(New ObjectMergeField(cField.ColumnName, cField.DisplayName, cField.ColumnName, cField.DisplayName, cField.Alias, cField.TableName))
                End If
            End If
        Next

        Return ret

    End Function

    ''' <summary>
    ''' Finds the field by data member name, reads its value from CurrentGroup and formats it as
    ''' text according to its field type. Empty results are replaced by sEmptyReturnStringValue, and
    ''' RTF text is reduced to plain text. Every failure, including an unknown field, reaches the
    ''' caller as ACTFieldNotFound naming the field and the group table.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldName As String, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal sEmptyReturnStringValue As String) As String
        Dim sTmp As String = String.Empty

        Try
            Dim cField As Act.Framework.Groups.GroupFieldDescriptor = Nothing

            'Get the field descriptor
            Try
                cField = GetGroupFieldDescriptorByDataMember(HostFramework, FieldName)

            Catch Excep As Exception
                ' An exception raised by the lookup itself is reported as a missing field, not
                ' passed on in its original form.
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_GROUP.ToString)

            End Try

            ' This exception is caught by the outer Catch, which throws a new ACTFieldNotFound
            ' with the same arguments.
            If cField Is Nothing Then Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_GROUP.ToString)

            Dim oString As String = Nothing
            Dim oDateTime As New DateTime
            Dim oInt As Integer = CType(Nothing, Integer)
            Dim oBoolean As Boolean = CType(Nothing, Boolean)

            ' Most cases wrap their conversion in their own Try with an empty Catch, so a value
            ' that cannot be cast leaves sTmp empty and the caller receives the placeholder, not
            ' an error.
            Select Case cField.ACTFieldType
                ' In this case the cast sits outside the inner Try, so a failed cast reaches the
                ' outer Catch and is reported as ACTFieldNotFound.
                Case CType(13, Database.FieldDataType)

                    '----------------------------------------
                    ' DATE
                    '----------------------------------------
                    oDateTime = CType(cField.GetValue(CurrentGroup), Date)
                    Try
                        ' The default Date value counts as unset: an unfilled date yields "",
                        ' which is later replaced by the placeholder; any other date is written in
                        ' the current culture's long date form.
                        If oDateTime = New Date Then
                            sTmp = ""
                        Else
                            sTmp = oDateTime.ToLongDateString()
                        End If
                    Catch
                    End Try

                Case CType(10, Database.FieldDataType)

                    '----------------------------------------
                    ' DATE
                    '----------------------------------------
                    Try
                        oDateTime = CType(cField.GetValue(CurrentGroup), Date)

                        If oDateTime = New Date Then
                            sTmp = ""
                        Else
                            sTmp = oDateTime.ToLongDateString()
                        End If

                    Catch
                    End Try


                Case CType(12, Database.FieldDataType)

                    '----------------------------------------
                    ' UTC DATE AND TIME
                    '----------------------------------------
                    Try
                        oDateTime = CType(cField.GetValue(CurrentGroup), Date)

                        If oDateTime = New Date Then
                            sTmp = ""
                        Else
                            ' CStr formats the stored value with the current culture.
                            sTmp = CStr(oDateTime)
                        End If

                    Catch
                    End Try

                Case CType(11, Database.FieldDataType)

                    '----------------------------------------
                    ' TIME
                    '----------------------------------------
                    Try
                        oDateTime = CType(cField.GetValue(CurrentGroup), Date)

                        If oDateTime = New Date Then
                            sTmp = ""
                        Else
                            ' Only the time of day is written, using the current culture's long
                            ' time pattern.
                            sTmp = oDateTime.ToLongTimeString()
                        End If

                    Catch
                    End Try

                Case CType(1, Database.FieldDataType), CType(2, Database.FieldDataType), CType(3, Database.FieldDataType), CType(4, Database.FieldDataType)

                    '----------------------------------------
                    ' STRING
                    '----------------------------------------
                    Try
                        ' For these four types, Visual Basic's = Nothing comparison treats both
                        ' Nothing and "" as empty, so either leaves sTmp empty and the placeholder
                        ' is used.
                        oString = CType(cField.GetValue(CurrentGroup), String)

                        If oString = Nothing Then
                            oString = ""
                        Else
                            sTmp = oString
                        End If

                    Catch
                    End Try

                Case CType(17, Database.FieldDataType)

                    '----------------------------------------
                    ' STRING
                    '----------------------------------------
                    Try
                        oString = CType(cField.GetValue(CurrentGroup), String)

                        If oString = Nothing Then
                            sTmp = ""
                        Else
                            sTmp = oString
                        End If

                    Catch
                    End Try

                Case CType(5, Database.FieldDataType)

                    '----------------------------------------
                    ' STRING
                    '----------------------------------------
                    Try
                        oString = CType(cField.GetValue(CurrentGroup), String)

                        If oString = Nothing Then
                            sTmp = ""
                        Else
                            sTmp = oString
                        End If

                    Catch
                    End Try

                Case CType(15, Database.FieldDataType)

                    '----------------------------------------
                    ' INTEGER
                    '----------------------------------------
                    Try
                        oInt = CType(cField.GetValue(CurrentGroup), Integer)

                        ' Zero is treated as unset: 0 becomes "" and then the placeholder, while
                        ' 42 becomes "42". A real zero therefore cannot be told apart from a
                        ' missing value.
                        If oInt = 0 Then
                            sTmp = ""
                        Else
                            sTmp = oInt.ToString()
                        End If

                    Catch
                    End Try

                Case CType(8, Database.FieldDataType)

                    '----------------------------------------
                    ' CURRENCY
                    '----------------------------------------
                    Try
                        Dim oDecimal As Decimal = CType(cField.GetValue(CurrentGroup), Decimal)

                        If oDecimal = 0 Then
                            sTmp = ""
                        Else
                            ' The "c" format uses the current culture's currency style, e.g. 12.5
                            ' becomes "$12.50" under en-US; as with the other numeric types, zero
                            ' turns into the placeholder.
                            sTmp = oDecimal.ToString("c")
                        End If

                    Catch
                    End Try

                Case CType(9, Database.FieldDataType)

                    '----------------------------------------
                    ' DECIMAL
                    '----------------------------------------
                    Try
                        Dim oDecimal As Decimal = CType(cField.GetValue(CurrentGroup), Decimal)

                        If oDecimal = 0 Then
                            sTmp = ""
                        Else
                            sTmp = oDecimal.ToString()
                        End If

                    Catch
                    End Try

                Case CType(7, Database.FieldDataType)

                    '----------------------------------------
                    ' INTEGER
                    '----------------------------------------
                    Try
                        oInt = CType(cField.GetValue(CurrentGroup), Integer)

                        If oInt = 0 Then
                            sTmp = ""
                        Else
                            ' For an integer, "d" gives plain digits with a leading minus sign for
                            ' negative values, e.g. -7 becomes "-7".
                            sTmp = oInt.ToString("d")
                        End If

                    Catch
                    End Try

                ' Values of this type always produce empty text, so the caller receives
                ' sEmptyReturnStringValue.
                Case CType(14, Database.FieldDataType)

                    '----------------------------------------
                    ' Image
                    '----------------------------------------
                    'Do nothing. (Return string.empty)

                Case CType(6, Database.FieldDataType)

                    '----------------------------------------
                    ' STRING
                    '----------------------------------------
                    Try
                        oString = CType(cField.GetValue(CurrentGroup), String)

                        If oString = Nothing Then
                            sTmp = ""
                        Else
                            sTmp = oString
                        End If

                    Catch
                    End Try

                Case CType(16, Database.FieldDataType)

                    '----------------------------------------
                    ' STRING
                    '----------------------------------------
                    Try
                        oString = CType(cField.GetValue(CurrentGroup), String)

                        If oString = Nothing Then
                            sTmp = ""
                        Else
                            sTmp = oString
                        End If

                    Catch
                    End Try

                Case CType(0, Database.FieldDataType)

                    '----------------------------------------
                    ' BOOLEAN
                    '----------------------------------------
                    Try
                        oBoolean = CType(cField.GetValue(CurrentGroup), Boolean)

                        ' False is written out explicitly so that it is not replaced by the
                        ' placeholder; True becomes "True" through ToString.
                        If Not oBoolean Then
                            sTmp = "False"
                        Else
                            sTmp = oBoolean.ToString()
                        End If

                    Catch
                    End Try

                ' Type codes not listed above produce empty text and therefore the placeholder.
                Case Else

                    '----------------------------------------
                    ' NOTHING FOR EVERYTHING ELSE
                    '----------------------------------------
                    Try

                    Catch
                    End Try
            End Select


            'RTF CHECK
            If sTmp = String.Empty Then
                ' The placeholder is applied before the RTF check, so a placeholder that itself
                ' begins with "{\rtf" is converted as well.
                sTmp = sEmptyReturnStringValue
            End If
            ' Only strings of at least five characters that begin with "{\rtf" are treated as RTF
            ' and reduced to their plain text through a temporary RichTextBox; shorter strings
            ' skip the check.
            If sTmp.Length >= 5 Then
                If sTmp.Substring(0, 5) = "{\rtf" Then
                    Using RTFBox As New System.Windows.Forms.RichTextBox()
                        RTFBox.Rtf = sTmp
                        sTmp = RTFBox.Text
                    End Using

                Else
                    sTmp = sTmp

                End If
            End If
            ' RTF conversion can produce empty text, for example from a document with no visible
            ' characters, so the placeholder is applied a second time.
            If sTmp = String.Empty Then
                sTmp = sEmptyReturnStringValue
            End If

            Return sTmp


        Catch ex As Exception
            ' Not-found fields, conversion failures and RTF errors all come back as the same
            ' ACTFieldNotFound, so callers cannot tell them apart.
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_GROUP.ToString)

        End Try

    End Function

#End Region

#Region "Add Columns to GridEx"

    ''' <summary>
    ''' Adds four fixed GROUP columns (created date, name, description and record manager) through
    ''' GridExColumnCreate, all with the same visibility. Exceptions from the grid helper are
    ''' rethrown to the caller.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(12, Database.FieldDataType), "GROUP", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Database.FieldDataType), "GROUP", "GROUP_NAME", "GROUP_NAME", "Name", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Database.FieldDataType), "GROUP", "GROUP_DESCRIPTION", "GROUP_DESCRIPTION", "Description", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Database.FieldDataType), "GROUP", "RECORD MANAGER", "RECORD MANAGER", "Record Manager", lVisible)

        Catch ex As Exception
            Throw ex

        End Try

    End Sub


    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        ' Overload that passes False for lUpdateCaption.
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)
    End Sub

    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)

        Try
            ' A GROUPID column is always created first and is hidden regardless of lVisible.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Database.FieldDataType), "GROUP", "GROUPID", "GROUPID", "GROUPID", False)

            Dim cFieldDescriptor As GroupFieldDescriptor
            ' Iterates GetGroupFieldDescriptors, not the GetFieldDescriptors used elsewhere in
            ' this class, and passes each descriptor's type, display name and alias along with
            ' lVisible and lUpdateCaption.
            For Each cFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, "GROUP", cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next

        Catch ex As Exception
            Throw

        End Try


    End Sub

#End Region

End Class
