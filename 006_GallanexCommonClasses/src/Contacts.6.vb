Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.IO
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports System.Drawing.Imaging
Imports Act.UI
Imports Act.Framework.ComponentModel

Partial Public Class Contacts


    ''' <summary>
    ''' Builds an empty, typed table shaped like the grid. Only columns that carry a Tag become
    ''' table columns, and each is named by its DataMember rather than its caption.
    ''' </summary>
    Public Shared Function GetDataTableFromGridEX(ByVal TableName As String, ByVal GridEX As Janus.Windows.GridEX.GridEX) As System.Data.DataTable
        Dim myTable As System.Data.DataTable

        Try
            myTable = New System.Data.DataTable(TableName)

            ' The key column is added first so that a grid column whose DataMember is also
            ' "CONTACT CONTACTID" is skipped by the existence check below and keeps the Guid type.
            myTable.Columns.Add("CONTACT CONTACTID", Type.GetType("System.Guid"))

            For Each cColumn As Janus.Windows.GridEX.GridEXColumn In GridEX.RootTable.Columns
                If Not cColumn.Tag Is Nothing Then
                    Dim sFieldDataType As String = String.Empty

                    ' The Tag is late-bound, so TypeDescriptor is used to check that it exposes an
                    ' ACTFieldType property before reading it. Without this check, a tag of any
                    ' other type would throw a missing-member error on the line below.
                    If (System.ComponentModel.TypeDescriptor.GetProperties(cColumn.Tag)("ACTFieldType") IsNot Nothing) Then
                        ' Maps the numeric field type to a .NET type name. For example, 13, 10, 11
                        ' and 12 give DateTime, 8, 9 and 15 give Decimal, 7 gives Int32, 0 gives
                        ' Boolean, 14 gives Object, and every other value, including unlisted
                        ' ones, gives String.
                        Select Case (cColumn.Tag).ACTFieldType
                            Case 13
                                sFieldDataType = "System.DateTime"
                                Exit Select
                            Case 15
                                sFieldDataType = "System.Decimal"
                                Exit Select
                            Case 1
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 8
                                sFieldDataType = "System.Decimal"
                                Exit Select
                            Case 10
                                sFieldDataType = "System.DateTime"
                                Exit Select
                            Case 12
                                sFieldDataType = "System.DateTime"
                                Exit Select
                            Case 9
                                sFieldDataType = "System.Decimal"
                                Exit Select
                            Case 16
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 2
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 3
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 5
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 7
                                sFieldDataType = "System.Int32"
                                Exit Select
                            Case 17
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 14
                                sFieldDataType = "System.Object"
                                Exit Select
                            Case 11
                                sFieldDataType = "System.DateTime"
                                Exit Select
                            Case 4
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 6
                                sFieldDataType = "System.String"
                                Exit Select
                            Case 0
                                sFieldDataType = "System.Boolean"
                                Exit Select

                            Case Else
                                sFieldDataType = "System.String"
                                Exit Select

                        End Select

                    Else
                        ' A tag with no ACTFieldType property still produces a column, typed as
                        ' String.
                        sFieldDataType = "System.String"
                    End If

                    ' If two grid columns share a DataMember, the first one wins and later ones
                    ' are ignored instead of throwing a duplicate-name exception.
                    If myTable.Columns(cColumn.DataMember) Is Nothing Then
                        myTable.Columns.Add(cColumn.DataMember, Type.GetType(sFieldDataType))
                    End If

                End If
            Next

            ' The table has columns only and no rows. The caller fills it, for example through
            ' PopulateContactDataRow.
            Return myTable

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Builds an empty table with one column per contact field descriptor from the framework. The
    ''' GridEX argument is not read. The type of a column added the first time comes from the
    ''' descriptor's PropertyType, while the ACTFieldType mapping is used only when a column name
    ''' repeats.
    ''' </summary>
    Public Shared Function GetDataTableFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal TableName As String, ByVal GridEX As Janus.Windows.GridEX.GridEX) As System.Data.DataTable
        Try
            Dim myTable As New System.Data.DataTable(TableName)
            myTable.Columns.Add("CONTACT CONTACTID", Type.GetType("System.Guid"))

            For Each Fd As DBFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                Dim sColumnKey As String = String.Empty

                ' The column key is "CONTACT " plus the display name, falling back to the database
                ' column name when there is no display name. For example, a display name of City
                ' gives "CONTACT City".
                If Fd.DisplayName = Nothing Then sColumnKey = "CONTACT " & Fd.ColumnName Else sColumnKey = "CONTACT " & Fd.DisplayName

                If myTable.Columns(sColumnKey) Is Nothing Then
                    ' Type.GetType with only a full name resolves types from the core library and
                    ' the calling assembly. A property type from any other assembly returns
                    ' Nothing, so that column falls back to Object instead of failing.
                    If (Type.GetType(Fd.PropertyType.FullName) Is Nothing) Then
                        myTable.Columns.Add(sColumnKey, Type.GetType("System.Object"))
                    Else
                        myTable.Columns.Add(sColumnKey, Type.GetType(Fd.PropertyType.FullName))
                    End If
                Else
                    ''If columns already exists, check that data types are the same

                    Dim sFieldDataType As String = String.Empty
                    ' This is the same numeric-to-type mapping used by GetDataTableFromGridEX, so
                    ' a repeated key ends up typed the same way as it would be from a grid tag.
                    Select Case Fd.ACTFieldType
                        Case 13
                            sFieldDataType = "System.DateTime"
                            Exit Select
                        Case 15
                            sFieldDataType = "System.Decimal"
                            Exit Select
                        Case 1
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 8
                            sFieldDataType = "System.Decimal"
                            Exit Select
                        Case 10
                            sFieldDataType = "System.DateTime"
                            Exit Select
                        Case 12
                            sFieldDataType = "System.DateTime"
                            Exit Select
                        Case 9
                            sFieldDataType = "System.Decimal"
                            Exit Select
                        Case 16
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 2
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 3
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 5
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 7
                            sFieldDataType = "System.Int32"
                            Exit Select
                        Case 17
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 14
                            sFieldDataType = "System.Object"
                            Exit Select
                        Case 11
                            sFieldDataType = "System.DateTime"
                            Exit Select
                        Case 4
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 6
                            sFieldDataType = "System.String"
                            Exit Select
                        Case 0
                            sFieldDataType = "System.Boolean"
                            Exit Select

                        Case Else
                            sFieldDataType = "System.String"

                            Exit Select

                    End Select

                    ' The uppercased key still finds the column because DataColumnCollection name
                    ' lookup falls back to a case-insensitive match. For example, a display name
                    ' of ContactID gives "CONTACT ContactID", which collides with the Guid key
                    ' column. If the mapped type differs from Guid, that column is replaced.
                    If sFieldDataType <> myTable.Columns(sColumnKey.ToString.ToUpper).DataType.FullName Then

                        ' A replaced column is removed and re-added, so it moves to the end of the
                        ' column order. Any ordinal positions the caller relies on shift as a
                        ' result.
                        myTable.Columns.Remove(sColumnKey.ToString.ToUpper)
                        myTable.Columns.Add(sColumnKey, Type.GetType(sFieldDataType))

                    End If

                End If



            Next

            ' The result may hold fewer columns than there are descriptors, because keys that
            ' repeat collapse into a single column.
            Return myTable

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Gets the DataTable structure for the specified connection string
    ''' </summary>
    ''' <param name="CurrentConnectionString"> a connection string</param>
    ''' <returns>a structured data table</returns>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As System.Data.DataTable
        Dim sSQL As String
        Dim tSchemaOnlyDataTable As DataTable
        Dim tColumnDefinition As DataTable
        Dim mColumnCollection As System.Collections.Generic.List(Of System.Data.DataColumn)
        Dim oCmd As OleDbCommand
        Dim oConn As OleDbConnection
        Dim oReader As OleDbDataReader
        Dim tRowData As DataRow

        Try
            oConn = New OleDbConnection()
            oCmd = New OleDbCommand()

            'Open the connection to the database
            oConn.ConnectionString = CurrentConnectionString
            ' The connection is opened before the Try can reach the reader. If Open throws,
            ' oReader is still Nothing, and the Finally block below guards for that.
            oConn.Open()

            'Initialize the command and retrieve the database column definitions
            oCmd.Connection = oConn
            sSQL = "SELECT * FROM CONTACT"
            oCmd.CommandText = sSQL
            ' SchemaOnly returns column metadata without reading any rows, so this call stays
            ' cheap even on a large CONTACT table.
            oReader = oCmd.ExecuteReader(CommandBehavior.SchemaOnly)
            ' GetSchemaTable returns one row per result column, with fields such as ColumnName,
            ' DataType, IsUnique, AllowDBNull and IsAutoIncrement that are read below.
            tSchemaOnlyDataTable = oReader.GetSchemaTable()

            'Initialize a new DataTable object and set its name.
            'This is the table we will return from this function.
            tColumnDefinition = New DataTable("CONTACT")
            mColumnCollection = New System.Collections.Generic.List(Of System.Data.DataColumn)

            'Define each column in the DataTable
            If tSchemaOnlyDataTable IsNot Nothing Then

                For Each tRowData In tSchemaOnlyDataTable.Rows
                    Dim sColumName As String
                    Dim mColumn As DataColumn

                    sColumName = Convert.ToString(tRowData("ColumnName"))
                    ' Each column copies the provider's .NET data type, along with its uniqueness,
                    ' nullability and auto-increment flags.
                    mColumn = New DataColumn(sColumName, CType(tRowData("DataType"), Type)) 'DataType

                    mColumn.Unique = CBool(tRowData("IsUnique")) 'IsUnique 

                    mColumn.AllowDBNull = CBool(tRowData("AllowDBNull")) 'AllowDBNull

                    mColumn.AutoIncrement = CBool(tRowData("IsAutoIncrement")) 'IsAutoIncrement

                    mColumnCollection.Add(mColumn)
                    ' A column name that repeats in the schema is added only once, because
                    ' DataTable rejects duplicate column names.
                    If (tColumnDefinition.Columns(sColumName) Is Nothing) Then
                        tColumnDefinition.Columns.Add(mColumn)
                    End If
                Next
            End If

            ''close stuff
            oReader.Close()
            ' The reader and connection are closed here on success and again in Finally. Closing
            ' an already-closed reader or connection does nothing.
            oConn.Close()

            ' Unlike the grid and descriptor builders, this table is named CONTACT and has no
            ' added "CONTACT CONTACTID" column.
            Return tColumnDefinition

        Catch ex As Exception

            Throw ex

        Finally
            ' This cleanup runs even when Open, ExecuteReader or column construction throws, so
            ' the connection is not left open.
            If oReader IsNot Nothing Then oReader.Close()
            If oConn IsNot Nothing Then oConn.Close()
        End Try


    End Function

    ''' <summary>
    ''' Shows the contact picker over all contacts and returns the first selected contact. It
    ''' returns Nothing when the user cancels or confirms with an empty selection.
    ''' </summary>
    Public Shared Function GetContactfromPicker( _
      ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal SelectedContacts As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.Contact

        Try
            Dim oFD As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim oFD2 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            ' The list is sorted by last name and then by first name, both ascending. If a
            ' descriptor lookup returns Nothing, that criterion is built with Nothing.
            Dim mSortCriteria() As Act.Shared.Collections.SortCriteria = New Act.Shared.Collections.SortCriteria() { _
                                                                                New Act.Shared.Collections.SortCriteria(oFD, System.ComponentModel.ListSortDirection.Ascending), _
                                                                                New Act.Shared.Collections.SortCriteria(oFD2, System.ComponentModel.ListSortDirection.Ascending)}

            ' SelectedContacts is passed as the dialog's initial selection. The Using block
            ' disposes the dialog on every Return path inside it.
            Using oform As Act.UI.Contacts.ContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(mSortCriteria), SelectedContacts)
            ' This handler adds extra list columns the first time the dialog activates. See
            ' oformPicker_Activated.
            AddHandler oform.Activated, AddressOf oformPicker_Activated
            oform.SelectedContactRequired = True
            oform.Text = "Select Contacts"
            If oform.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If oform.SelectedContacts.Count = 0 Then Return Nothing
                Return oform.SelectedContacts(0)
            Else
                Return Nothing
            End If
            End Using

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same dialog flow as GetContactfromPicker, but it returns the whole selection as a
    ''' ContactList instead of only its first contact.
    ''' </summary>
    Public Shared Function GetContactsfromPicker( _
       ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal SelectedContacts As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList

        Try
            Dim oFD As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim oFD2 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim mSortCriteria() As Act.Shared.Collections.SortCriteria = New Act.Shared.Collections.SortCriteria() { _
                                                                                New Act.Shared.Collections.SortCriteria(oFD, System.ComponentModel.ListSortDirection.Ascending), _
                                                                                New Act.Shared.Collections.SortCriteria(oFD2, System.ComponentModel.ListSortDirection.Ascending)}

            Using oform As Act.UI.Contacts.ContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(mSortCriteria), SelectedContacts)
            AddHandler oform.Activated, AddressOf oformPicker_Activated
            oform.SelectedContactRequired = True
            oform.Text = "Select Contacts"
            If oform.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' An OK with nothing selected is reported as Nothing, not as an empty list, so
                ' callers must check for Nothing.
                If oform.SelectedContacts.Count = 0 Then Return Nothing
                Return oform.SelectedContacts
            Else
                Return Nothing
            End If
            End Using

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Activated handler for the picker dialogs. It locates the dialog's list control by name and
    ''' appends business address, phone, email and category fields to the ContactList bound to it,
    ''' so the picker shows those columns.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' FindControlByName searches the sender form. The result is used late-bound through its
        ' DataSource property, so a missing control only fails at the DataSource access.
        Dim mList As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)

        Dim oFd As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
        If Not CommonPlugin.ACTFM Is Nothing Then
            ' Activated fires every time the form regains focus, so the handler detaches itself to
            ' add the columns only once. When CommonPlugin.ACTFM is Nothing, it stays attached and
            ' tries again on the next activation.
            RemoveHandler DirectCast(sender, Form).Activated, AddressOf oformPicker_Activated
            With CommonPlugin.ACTFM

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                ' Each field is added only when the framework resolves its descriptor, so a
                ' database that lacks one of these fields just shows fewer columns.
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

                oFd = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                If oFd IsNot Nothing Then CType(mList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oFd)

            End With

        End If


    End Sub

    ''' <summary>
    ''' Populates a DataRow with Fields and values of a contact or a template 
    ''' </summary>
    ''' <param name="HostFramework">Host Framework DB</param>
    ''' <param name="Contact">Contact Entity</param>
    ''' <param name="cRow">Datarow to be populated</param>
    ''' <param name="TablePrefix">String - a prefix to be atatches to the row (ie: table where such data belongs to) </param>
    ''' <param name="RTFBox">RichText editor to be used for RTF to txt conversion - Optional</param>

    Public Shared Sub PopulateContactDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal Contact As Act.Framework.Contacts.Contact, ByRef cRow As DataRow, ByVal TablePrefix As String, ByVal RTFBox As RichTextBox)
        ' Both the null-contact check and any loop failure are caught by the outer Catch and
        ' logged. As a result, this method reports errors through LogError and never throws to the
        ' caller.
        Try
            If (Contact Is Nothing) Then
                Throw New Exception("PopulateContactDataRow - Contact can not be empty")
            End If

            ' Each framework field is written to the column whose name is TablePrefix plus the
            ' field's alias, or plus its display name when it has no alias. Fields with no
            ' matching column are skipped, so the row can come from a table with only a subset of
            ' fields.
            For Each cField As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                ' The inner Try isolates each field: a failing conversion or assignment is logged
                ' and the remaining fields are still copied.
                Try
                    ' When a field returns Nothing, that column is left untouched and keeps
                    ' whatever the row already held, usually DBNull.
                    If cField.GetValue(Contact) IsNot Nothing Then ''avoids empty FD declared in MasterTemplates

                        Select Case cField.ACTFieldType
                            '' handle different types accordingly
                            Case 5 '5 -for RICH TEXT FD!


                                If cField.Alias IsNot Nothing Then
                                    If Not cRow.Table.Columns((TablePrefix & cField.Alias)) Is Nothing Then
                                        ' The converter uses the supplied RichTextBox, so RTFBox
                                        ' must be usable when the contact has a field of this
                                        ' type.
                                        cRow.Item(TablePrefix & cField.Alias) = RTF.ConvertRTFtoTXT(CStr(cField.GetValue(Contact)), RTFBox) '' 20090730 - need to convert RTF to Plain TXT before populating the field
                                    End If
                                Else
                                    If Not cRow.Table.Columns((TablePrefix & cField.DisplayName)) Is Nothing Then
                                        cRow.Item(TablePrefix & cField.DisplayName) = RTF.ConvertRTFtoTXT(CStr(cField.GetValue(Contact)), RTFBox) '' 20090730 - need to convert RTF to Plain TXT before populating the field
                                    End If
                                End If

                            Case 14 'CONTACT PHOTO!
                                '' to handle  contact PHOTO field

                                '' field name might be different than DisplayName if there is an alias (check for alias first)

                                If cField.Alias IsNot Nothing Then
                                    If Not cRow.Table.Columns((TablePrefix & cField.Alias)) Is Nothing Then

                                        ' The late-bound Save call writes the picture into the
                                        ' stream as a bitmap, and the column receives the
                                        ' resulting byte array.
                                        Using ms As Object = New MemoryStream()

                                            cField.GetValue(Contact).Save(ms, ImageFormat.Bmp)
                                            cRow.Item(TablePrefix & cField.Alias) = ms.ToArray

                                        End Using

                                    End If
                                Else
                                    If Not cRow.Table.Columns((TablePrefix & cField.DisplayName)) Is Nothing Then

                                        Using ms As Object = New MemoryStream()

                                            cField.GetValue(Contact).Save(ms, ImageFormat.Bmp)
                                            cRow.Item(TablePrefix & cField.DisplayName) = ms.ToArray

                                        End Using


                                    End If
                                End If

                            Case Else
                                ''field name might be different than DisplayName if there is an alias (check for alias first)

                                If cField.Alias IsNot Nothing Then
                                    If Not cRow.Table.Columns((TablePrefix & cField.Alias)) Is Nothing Then
                                        ' The value is assigned as-is, so the column type must
                                        ' accept it. A mismatch throws, and the inner Catch logs
                                        ' it for this field only.
                                        cRow.Item(TablePrefix & cField.Alias) = cField.GetValue(Contact)
                                    End If
                                Else
                                    If Not cRow.Table.Columns((TablePrefix & cField.DisplayName)) Is Nothing Then
                                        cRow.Item(TablePrefix & cField.DisplayName) = cField.GetValue(Contact)
                                    End If

                                End If

                        End Select '' end of select

                    End If '' end of ther If for  If cField.GetValue(Contact) IsNot Nothing Then '' avoids empty FD


                Catch ex As Exception

                    LogError.Write(ex, "PopulateContactDataRow:cField")
                End Try


            Next


        Catch ex As Exception
            LogError.Write(ex, "PopulateContactDataRow")
        End Try
    End Sub

    Public Shared Function GetContactDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal dsContacts As DataSet) As DataSet

        Try

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing

    End Function


    ''' <summary>
    ''' Returns a new list containing the contacts from cContactList whose ContactType is not User.
    ''' On failure the error is logged and Nothing is returned. A Nothing input also gives Nothing.
    ''' </summary>
    Public Shared Function GetContactListRemoveUsers(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList

        Try
            If cContactList Is Nothing Then Return Nothing

            ' A VB array declared with bound n holds n+1 slots, so there is room for every
            ' contact. For example, 3 contacts with 1 user give 4 slots, i ends at 2, and ReDim
            ' trims the array to exactly 2 IDs.
            Dim mContactList() As System.Guid = New System.Guid(cContactList.Count) {}
            Dim i As Integer = 0
            For Each oItem As Act.Framework.Contacts.Contact In cContactList
                Dim oType As Act.Framework.Contacts.ContactType = oItem.ContactType
                If Not oType = Act.Framework.Contacts.ContactType.User Then
                    mContactList(i) = oItem.ID
                    i += 1
                End If
            Next
            ' When every contact is a user, i is 0 and ReDim to bound -1 leaves an empty array, so
            ' an empty ID list is requested.
            ReDim Preserve mContactList(i - 1)

            ' Nothing is passed for the sort criteria, so the contacts come back without an
            ' explicit sort.
            Return HostFramework.Contacts.GetContactsByID(Nothing, mContactList)

        Catch ex As Exception
            LogError.Write(ex, "GetContactListRemoveUsers")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Thin wrapper that loads contacts by their IDs with the given sort. Errors propagate to the
    ''' caller.
    ''' </summary>
    Public Shared Function GetContactListByIDs(ByVal HostFramework As Act.Framework.ActFramework, _
                                               ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), _
                                               ByVal ContactUserIDs As System.Guid()) As Act.Framework.Contacts.ContactList

        Try

            Return HostFramework.Contacts.GetContactsByID(SortCriteria, ContactUserIDs)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Loads the contacts behind the grid's selected rows. It returns Nothing only when nothing is
    ''' selected. Other errors propagate to the caller.
    ''' </summary>
    Public Shared Function GetContactListBySelectedGridItems(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX) As Act.Framework.Contacts.ContactList

        Try

            If (mGrid.SelectedItems.Count = 0) Then Return Nothing

            Dim cSelectionList As System.Guid() = New System.Guid(mGrid.SelectedItems.Count) {}
            Dim iCounter As Integer = 0
            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                ' Only Record rows carry a contact. Other selected row types, such as group rows,
                ' are skipped, and the ID is read late-bound from the bound row object.
                If item.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    cSelectionList(iCounter) = item.GetRow.DataRow.ID
                    iCounter += 1
                End If
            Next
            ' The array is trimmed to the number of record rows. If only non-record rows were
            ' selected, this leaves an empty array rather than returning Nothing.
            ReDim Preserve cSelectionList(iCounter - 1)

            Return HostFramework.Contacts.GetContactsByID(Nothing, cSelectionList)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
