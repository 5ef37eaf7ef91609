' Reads contact data from the ACT framework and presents it. It finds contacts by ID, by grid
' selection, by a single criterion or through the contact picker dialog. It resolves loosely
' written field names to a ContactFieldDescriptor, and turns field values into display text,
' formula tokens or DataRow cells. Name resolution goes through GetContactFieldDescriptorByANY,
' which tries alias, display name, column name and descriptor Name in that order; GetTableValue
' and GetTableValueforMathFormula both depend on it. The grid helpers add columns to a Janus
' GridEX, either as fixed sets or as one column per contact field descriptor. Every member is
' shared and no state is kept between calls; the picker methods and oformPicker_Activated need
' CommonPlugin.ACTAPP and CommonPlugin.ACTFM to be set beforehand.
Imports System
Imports Act
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Shared
Imports Act.Framework.Lookups
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports System.Data
Imports System.Collections.Generic
Imports Gallanex.Common.Utilities
Imports System.Drawing.Imaging
Imports Act.UI.Contacts


''' <summary>
''' Holds only shared helpers, so it is never instantiated; each method takes the framework or grid
''' it works on as an argument, apart from those that read CommonPlugin.
''' </summary>
Public Class Contacts


    ''' <summary>
    ''' Builds an empty DataTable named CONTACT whose columns mirror the CONTACT table of the OLE DB
    ''' source behind the connection string. No data rows are read: the command runs with
    ''' SchemaOnly, and GetSchemaTable returns one metadata row per result column. Each column's
    ''' name, .NET type, uniqueness, nullability and auto-increment flag are copied from that row.
    ''' Any failure is rethrown after the Finally block has closed the reader and the connection.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
        Dim conn As OleDb.OleDbConnection = Nothing
        Dim myReader As OleDb.OleDbDataReader = Nothing
        Try
            Dim cmd As OleDb.OleDbCommand
            Dim dt, dtSchema As DataTable, dcol As DataColumn

            Dim colNames As List(Of DataColumn)

            Dim cRow As System.Data.DataRow

            conn = New OleDb.OleDbConnection
            cmd = New OleDb.OleDbCommand

            conn.ConnectionString = CurrentConnectionString
            conn.Open()

            cmd.Connection = conn
            cmd.CommandText = "SELECT * FROM CONTACT"
            myReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)

            ' If the provider returns no schema table, the If below is skipped and the DataTable
            ' comes back with no columns.
            dtSchema = myReader.GetSchemaTable()

            dt = New DataTable("CONTACT")

            colNames = New List(Of DataColumn)()

            'load the datatable with the column information
            If Not dtSchema Is Nothing Then
                ' Each schema row describes one column of SELECT * in result order, so the
                ' DataTable's columns follow the same order.
                For Each cRow In dtSchema.Rows
                    Dim sColName As String = Convert.ToString(cRow("ColumnName"))
                    ' The DataType cell holds the provider's .NET Type, so each new column accepts
                    ' values of the same type as the source column.
                    dcol = New DataColumn(sColName, DirectCast(cRow("DataType"), Type))
                    dcol.Unique = Convert.ToBoolean(cRow("IsUnique"))
                    dcol.AllowDBNull = Convert.ToBoolean(cRow("AllowDBNull"))
                    dcol.AutoIncrement = Convert.ToBoolean(cRow("IsAutoIncrement"))

                    colNames.Add(dcol)

                    ' A DataTable rejects two columns with the same name, so when the result set
                    ' repeats a name only its first occurrence is added and the later ones are
                    ' skipped.
                    If dt.Columns(sColName) Is Nothing Then
                        dt.Columns.Add(dcol)
                    End If

                Next
            End If

            ' Closing here and again in Finally raises no error, because Close on an already
            ' closed reader or connection does nothing.
            myReader.Close()
            conn.Close()

            Return dt
        Catch Exp As Exception
            Throw (Exp)
        Finally
            If myReader IsNot Nothing Then myReader.Close()
            If conn IsNot Nothing Then conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Gets a contact using the ACT Contact Picker
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactfromPicker(ByVal HostFramework As ActFramework, ByVal SelectedContacts As ContactList) As Contact
        ' Shows the ACT contact picker over every contact, sorted by last name and then first
        ' name, with SelectedContacts preselected. Returns the first contact the user chose.
        ' Cancel, or OK with an empty selection, gives Nothing, and exceptions are rethrown.
        Try

            ' Last name is the main sort key and first name breaks ties, so Smith Anna comes
            ' before Smith Bob, which comes before Taylor Al.
            Dim LastNameDescriptor As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim FirstNameDescriptor As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim SortCriteria() As SortCriteria = { _
                New SortCriteria(LastNameDescriptor, System.ComponentModel.ListSortDirection.Ascending), _
                New SortCriteria(FirstNameDescriptor, System.ComponentModel.ListSortDirection.Ascending)}


            'Get the ACT contact
            Using oFormPicker As New ContactPickerDialog(CommonPlugin.ACTAPP, _
                                                     HostFramework.Contacts.GetContacts(SortCriteria), _
                                                     SelectedContacts)
            ' The handler adds business address, phone, email and category fields to the picker
            ' grid when the form first activates; it then detaches itself, so later activations
            ' add nothing.
            AddHandler oFormPicker.Activated, AddressOf oformPicker_Activated

            oFormPicker.SelectedContactRequired = True
            oFormPicker.Text = "Select Contacts"

            ' The Using block disposes the dialog after either Return, so the result is taken from
            ' SelectedContacts while the dialog still exists.
            If oFormPicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


                ' The count is checked even after OK, so an empty selection gives Nothing instead
                ' of an index error.
                If oFormPicker.SelectedContacts.Count = 0 Then
                    Return Nothing
                Else
                    ' Only index 0 is returned; any other contacts chosen in the dialog are
                    ' dropped.
                    Return oFormPicker.SelectedContacts(0)
                End If

            Else
                Return Nothing
            End If
            End Using

        Catch e As Exception
            Throw (e)
        End Try
    End Function

    ''' <summary>
    ''' Sets up the same sorted picker as GetContactfromPicker, but returns the whole selected list
    ''' instead of its first item. Cancel or an empty selection gives Nothing rather than an empty
    ''' list, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function GetContactsfromPicker(ByVal HostFramework As ActFramework, ByVal SelectedContacts As ContactList) As ContactList
        Try

            Dim LastNameDescriptor As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim FirstNameDescriptor As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim SortCriteria() As SortCriteria = { _
                New SortCriteria(LastNameDescriptor, System.ComponentModel.ListSortDirection.Ascending), _
                New SortCriteria(FirstNameDescriptor, System.ComponentModel.ListSortDirection.Ascending)}


            'Get the ACT contact
            Using oFormPicker As New ContactPickerDialog(CommonPlugin.ACTAPP, _
                                                     HostFramework.Contacts.GetContacts(SortCriteria), _
                                                     SelectedContacts)
            AddHandler oFormPicker.Activated, AddressOf oformPicker_Activated

            oFormPicker.SelectedContactRequired = True
            oFormPicker.Text = "Select Contacts"

            If oFormPicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


                ' An empty selection is turned into Nothing, so a non-Nothing result always holds
                ' at least one contact.
                If oFormPicker.SelectedContacts.Count = 0 Then
                    Return Nothing
                Else
                    Return oFormPicker.SelectedContacts
                End If

            Else
                Return Nothing
            End If
            End Using

        Catch e As Exception
            Throw (e)
        End Try
    End Function


    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oGrid As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)
        Dim oFieldCode As ContactFieldDescriptor
        ' Removing the handler first means the fields are added once per dialog. Activated fires
        ' each time the form regains focus, and without this the same descriptors would be
        ' appended again on every activation.
        RemoveHandler CType(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
        If Not oFieldCode Is Nothing Then
            ' oGrid is typed Object, so DataSource is resolved by late binding at run time; the
            ' double cast reaches the FieldDescriptors collection that EntityList exposes. The
            ' grid must exist and be bound to a ContactList, or this line throws.
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
        If Not oFieldCode Is Nothing Then
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
        If Not oFieldCode Is Nothing Then
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
        If Not oFieldCode Is Nothing Then
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
        If Not oFieldCode Is Nothing Then
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
        If Not oFieldCode Is Nothing Then
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
        If Not oFieldCode Is Nothing Then
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If

        oFieldCode = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
        If Not oFieldCode Is Nothing Then
            CType(CType(oGrid.DataSource, Act.Framework.Contacts.ContactList), Act.Framework.Entities.EntityList).FieldDescriptors.Add(oFieldCode)
        End If
    End Sub

    ''' <summary>
    ''' Gets ACT output column values used in ACT dependent fields
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Sub PopulateContactDataRow(ByVal HostFramework As ActFramework, ByVal Contact As Contact, ByRef cRow As System.Data.DataRow, ByVal TablePrefix As String, ByVal RTFBox As System.Windows.Forms.RichTextBox)

        ' Copies every non-null field of Contact into the matching column of cRow. The column name
        ' is TablePrefix followed by the field's alias, or by its display name when the alias is
        ' Nothing. Fields with no such column are skipped, so the row's table decides which fields
        ' get filled. For example, prefix C_ with alias Phone writes to column C_Phone. Notes are
        ' converted from RTF to plain text through RTFBox, pictures are stored as BMP bytes, and
        ' all other values are assigned as returned.
        Try
            ' The outer handler at the end catches this exception and only logs it, so a null
            ' contact leaves the row untouched and the caller sees no error.
            If Contact Is Nothing Then
                Throw New Exception("PopulateContactDataRow - Contact can not be empty")
            End If

            ' The cast to MutableEntityManager gives access to GetFieldDescriptors, which returns
            ' the contact fields as DBFieldDescriptor items.
            Dim descriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = CType(HostFramework.Contacts, MutableEntities.MutableEntityManager).GetFieldDescriptors()

            For i As Integer = 0 To descriptors.Length - 1
                ' The narrowing to ContactFieldDescriptor is checked at run time. It sits outside
                ' the inner Try, so a failure here goes to the outer handler and ends the loop.
                Dim cField As ContactFieldDescriptor = descriptors(i)

                ' Each field has its own Try, so a failing conversion or assignment is logged
                ' under PopulateContactDataRow:cField and the loop moves on to the next field.
                Try
                    ' Null values are skipped entirely, so a column whose field is empty keeps
                    ' whatever the row already held, which is DBNull for a new row.
                    If cField.GetValue(Contact) IsNot Nothing Then

                        Dim currentType As Act.Framework.Database.FieldDataType
                        currentType = cField.ACTFieldType

                        If currentType = Framework.Database.FieldDataType.FLD_NOTES Then
                            If Not cField.Alias Is Nothing Then
                                If Not cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing Then
                                    ' The raw RTF and RTFBox are passed to the converter, and its
                                    ' plain-text result is stored in the column.
                                    cRow(TablePrefix & cField.Alias) = RTF.ConvertRTFtoTXT(cField.GetValue(Contact), RTFBox)
                                End If
                            Else
                                If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                    cRow(TablePrefix & cField.DisplayName) = RTF.ConvertRTFtoTXT(cField.GetValue(Contact), RTFBox)
                                End If
                            End If
                        ElseIf currentType = Framework.Database.FieldDataType.FLD_PICT Then
                            If Not cField.Alias Is Nothing Then
                                If Not (cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing) Then
                                    Using MS As System.IO.MemoryStream = New System.IO.MemoryStream()
                                        ' GetValue returns Object, so Save is bound late. The
                                        ' value needs a Save(Stream, ImageFormat) method, as
                                        ' System.Drawing.Image has, and it is written in BMP
                                        ' format before the stream's bytes go into the column.
                                        cField.GetValue(Contact).Save(MS, ImageFormat.Bmp)
                                        cRow(TablePrefix & cField.Alias) = MS.GetBuffer
                                    End Using
                                End If
                            Else
                                If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                    Using MS As System.IO.MemoryStream = New System.IO.MemoryStream()
                                        cField.GetValue(Contact).Save(MS, ImageFormat.Bmp)
                                        cRow(TablePrefix & cField.DisplayName) = MS.GetBuffer
                                    End Using
                                End If
                            End If
                        Else
                            If Not cField.Alias Is Nothing Then
                                If Not (cRow.Table.Columns(TablePrefix & cField.Alias) Is Nothing) Then
                                    ' Other types are stored as returned. The column's DataType
                                    ' must accept the value, or the assignment throws and the
                                    ' inner handler logs it.
                                    cRow(TablePrefix & cField.Alias) = cField.GetValue(Contact)
                                End If
                            Else
                                If Not cRow.Table.Columns(TablePrefix & cField.DisplayName) Is Nothing Then
                                    cRow(TablePrefix & cField.DisplayName) = cField.GetValue(Contact)
                                End If
                            End If
                        End If
                    End If

                Catch e As Exception
                    LogError.Write(e, "PopulateContactDataRow:cField")
                End Try

            Next

        Catch e As Exception
            LogError.Write(e, "PopulateContactDataRow")
        End Try


    End Sub

    Public Shared Function GetContactDataRow(ByVal HostFramework As ActFramework, ByVal dsContacts As DataSet) As DataSet
        Try
            Return Nothing
        Catch e As Exception
            Throw e
        End Try
    End Function

    ''' <summary>
    ''' Returns the same contacts minus those whose ContactType is User, fetched again by ID without
    ''' sort criteria. A null list gives Nothing, and any error is logged and also gives Nothing.
    ''' </summary>
    Public Shared Function GetContactListRemoveUsers(ByVal HostFramework As ActFramework, ByVal cContactList As ContactList) As ContactList
        Try

            If cContactList Is Nothing Then
                Return Nothing
            End If

            ' The array gets one slot more than the list (0 To Count) and is trimmed after the
            ' loop. Example: 3 contacts of which 1 is a user give a 4-slot array; iCounter ends at
            ' 2, and ReDim Preserve guilist(1) keeps the 2 IDs. If every contact is a user, ReDim
            ' to -1 leaves an empty array.
            Dim guilist(0 To cContactList.Count) As System.Guid
            Dim iCounter As Integer = 0

            For Each oContact As Contact In cContactList
                ' Only the ContactType test filters; every other kind of contact is kept in its
                ' original list order.
                If oContact.ContactType <> ContactType.User Then
                    guilist(iCounter) = oContact.ID
                    iCounter += 1
                End If
            Next
            ReDim Preserve guilist(iCounter - 1)

            Return HostFramework.Contacts.GetContactsByID(Nothing, guilist)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetContactListRemoveUsers")
        End Try


        Return Nothing

    End Function

    ''' <summary>
    ''' Gets ACT contacts as a ContactList collection.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactListByIDs(ByVal HostFramework As ActFramework, ByVal SortCriteria() As SortCriteria, ByVal ContactUserIDs() As System.Guid) As ContactList
        ' Passes the sort criteria and IDs straight to GetContactsByID and rethrows any error; no
        ' filtering or checking is done here.
        Try
            Return HostFramework.Contacts.GetContactsByID(SortCriteria, ContactUserIDs)
        Catch e As Exception
            Throw (e)
        End Try
    End Function

    ''' <summary>
    ''' Turns the grid's current selection into a ContactList. Nothing is returned when no item is
    ''' selected. Selected rows that are not records, such as group rows, are skipped, and each
    ''' record row's bound object must expose an ID holding the contact's Guid.
    ''' </summary>
    Public Shared Function GetContactListBySelectedGridItems(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX) As ContactList
        Try
            If (mGrid.SelectedItems.Count = 0) Then Return Nothing

            ' Sized the same way as in GetContactListRemoveUsers: Count+1 slots, trimmed to the
            ' number of record rows found. If only group rows are selected, the array ends up
            ' empty and that empty ID list is still passed on.
            Dim guilist(0 To mGrid.SelectedItems.Count) As System.Guid
            Dim iCounter As Integer = 0

            For Each oRow As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                If oRow.GetRow().RowType = Janus.Windows.GridEX.RowType.Record Then
                    ' DataRow is the object bound to the grid row, and ID is resolved by late
                    ' binding, so the grid must be bound to objects that have an ID, as Contact
                    ' does.
                    guilist(iCounter) = oRow.GetRow().DataRow.ID
                    iCounter += 1
                End If
            Next
            ReDim Preserve guilist(iCounter - 1)

            Return HostFramework.Contacts.GetContactsByID(Nothing, guilist)

        Catch e As Exception
            Throw (e)
        End Try

    End Function

    ''' <summary>
    ''' Gets ACT User contact in a contact object
    ''' </summary>
    ''' <remarks>
    ''' This function returns an ACT User object
    ''' </remarks>
    ''' 
    Public Shared Function GetContactUserbyID(ByVal HostFramework As ActFramework, ByVal cContactUserID As System.Guid) As Contact
        ' Scans every user contact returned by GetContactsUsers and returns the one whose ID
        ' equals cContactUserID, or Nothing if none matches. The scan is linear and fetches the
        ' whole user list on every call.
        Try

            For Each olkFoundContact As Contact In HostFramework.Contacts.GetContactsUsers(Nothing)
                If olkFoundContact.ID = cContactUserID Then Return olkFoundContact
            Next
        Catch ex As Exception
            Throw (ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the first contact whose TableName.ColumnName field satisfies oOperator1 against
    ''' LookupValue. A single criterion is built with LogicalOperator.And and both numeric arguments
    ''' set to 0, passed to LookupContactsReplace, and the first result is returned; no match gives
    ''' Nothing. Errors are logged and also give Nothing, so callers cannot tell a failure from a
    ''' miss.
    ''' </summary>
    Public Shared Function GetContactbyCriteria(ByVal HostFramework As ActFramework, ByVal TableName As String, ByVal ColumnName As String, ByVal oOperator1 As OperatorEnum, ByVal LookupValue As Object) As Contact
        Try

            Dim conmyCritera As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(TableName, ColumnName, True) 'new field by which you will search

            'define search criteria
            Dim CriteriaFilter() As Criteria = {New Criteria(LogicalOperator.[And], 0, 0, conmyCritera, oOperator1, LookupValue)}

            Dim looSearchFor As ContactLookup = HostFramework.Lookups.LookupContactsReplace(CriteriaFilter, True, True)
            Dim looFoundContacts As ContactList = looSearchFor.GetContacts(Nothing)
            ' Zero hits gives Nothing. With several hits, only the first in the order
            ' GetContacts(Nothing) returns is used.
            If looFoundContacts.Count = 0 Then
                Return Nothing
            Else
                Return looFoundContacts.Item(0)
            End If

        Catch gcbc As Exception

            LogError.Write(gcbc, "GetContactbyCriteria")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets a contact object using an ACT GUID
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetContactByGuid(ByVal HostFramework As ActFramework, ByVal Guid As Guid) As Contact

        ' Wraps the Guid in a one-element array for GetContactsByID and returns the first contact
        ' found, or Nothing if no contact has that ID. Errors are logged instead of thrown, and
        ' they also give Nothing.
        Try
            Dim ocontactlist As ContactList = HostFramework.Contacts.GetContactsByID(Nothing, New Guid() {Guid})
            ' The list holds at most the contacts matching the one ID given, so index 0 is the
            ' only candidate.
            If ocontactlist.Count > 0 Then
                Return ocontactlist(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactByGuid")
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Gets the value of the ACT! database field passed in. 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetTableValue(ByVal HostFramework As ActFramework, ByVal FieldName As String, ByVal cContact As Contact, ByVal sEmptyReturnStringValue As String) As String
        ' Returns one contact field as display text. The field name may carry a [ACTFIELD] marker
        ' or a TBL_CONTACT. or CONTACT prefix, and it is resolved through
        ' GetContactFieldDescriptorByANY. The value is then formatted by its ACT field type.
        ' Whenever the result is an empty string, sEmptyReturnStringValue is returned instead. Any
        ' failure reaches the outer handler and is rethrown as ACTFieldNotFound for FieldName.
        Try

            ' Company and contact IDs are read straight from the Contact object before any
            ' descriptor lookup. The comparison ignores case, so tbl_contact.contactid also
            ' matches.
            If FieldName.ToUpper() = "TBL_CONTACT.COMPANYID" Then Return cContact.CompanyID.ToString()
            If FieldName.ToUpper() = "TBL_CONTACT.CONTACTID" Then Return cContact.ID.ToString()

            Dim sFieldValue As String = String.Empty

            Dim cField As ContactFieldDescriptor
            Try
                ' The marker may be found anywhere in the name, but the first ten characters, the
                ' length of [ACTFIELD], are always removed, so the marker is expected at the very
                ' start. Example: [ACTFIELD]TBL_CONTACT.CITY becomes TBL_CONTACT.CITY.
                If FieldName.IndexOf("[ACTFIELD]") <> -1 Then
                    FieldName = FieldName.Substring(10)
                End If
                cField = GetContactFieldDescriptorByANY(FieldName, HostFramework)
            Catch ex As Exception
                ' A lookup that throws and one that returns Nothing end the same way: both become
                ' ACTFieldNotFound.
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            End Try


            If cField Is Nothing Then
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            End If


            Dim sRecord As String = Nothing
            ' The GetValue results below are converted implicitly, and a Nothing value becomes the
            ' type's default. So an unset date arrives as Date.MinValue, an unset number as 0 and
            ' an unset flag as False.
            Dim dDate As Date = Nothing
            Dim iInteger As Integer = 0
            Dim bBoolean As Boolean = False

            Select Case cField.ACTFieldType
                Case Framework.Database.FieldDataType.FLD_DATE
                    dDate = cField.GetValue(cContact)
                    ' MinValue, which is also what a null date becomes, is shown as empty and so
                    ' turns into sEmptyReturnStringValue. Other dates use the current culture's
                    ' long date pattern, without the time.
                    If dDate = DateTime.MinValue Then
                        sFieldValue = ""
                    Else
                        sFieldValue = dDate.ToLongDateString
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_CONTACT_DATE
                    dDate = cField.GetValue(cContact)
                    If dDate = DateTime.MinValue Then
                        sFieldValue = ""
                    Else
                        sFieldValue = dDate.ToLongDateString
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_BIRTHDAY
                    dDate = cField.GetValue(cContact)
                    If dDate = DateTime.MinValue Then
                        sFieldValue = ""
                    Else
                        ' Birthdays are shifted to UTC and then converted to a string implicitly
                        ' with VB's date-to-string rules, not with the long date pattern the other
                        ' date types use.
                        sFieldValue = dDate.ToUniversalTime
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_TIME
                    dDate = cField.GetValue(cContact)
                    If dDate = DateTime.MinValue Then
                        sFieldValue = ""
                    Else
                        ' Time fields keep only the time part, in the current culture's long time
                        ' pattern.
                        sFieldValue = dDate.ToLongTimeString
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_CHAR, Framework.Database.FieldDataType.FLD_TEXT, Framework.Database.FieldDataType.FLD_LOOKUP, Framework.Database.FieldDataType.FLD_MTEXT_EXT
                    sRecord = cField.GetValue(cContact)
                    ' In VB, comparing a String with Nothing is true for both Nothing and an empty
                    ' string. Here sFieldValue stays empty either way, so the caller's default is
                    ' returned.
                    If sRecord = Nothing Then
                        sRecord = ""
                    Else
                        sFieldValue = sRecord
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_PHONE
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        sFieldValue = ""
                    Else
                        sFieldValue = sRecord
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_NOTES
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        ' A null note yields the literal text String.Empty. That text is not
                        ' empty, so sEmptyReturnStringValue is not applied. A non-null note is
                        ' converted from RTF to plain text and wrapped in double quotes.
                        sFieldValue = "String.Empty"
                    Else
                        sFieldValue = """" & RTF.ConvertRTFtoTXT(sRecord, Nothing) & """"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_AMOUNT
                    ' Amounts and numbers are read into an Integer, so fractions are rounded half
                    ' to even: 12.5 becomes 12 and 13.5 becomes 14. Zero counts as empty and is
                    ' replaced by the caller's default.
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = ""
                    Else
                        sFieldValue = iInteger.ToString()
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_RATE
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = ""
                    Else
                        ' The c format writes the integer as currency in the current culture;
                        ' under en-US, 1500 becomes $1,500.00.
                        sFieldValue = iInteger.ToString("c")
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_NUMERIC
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = ""
                    Else
                        ' The d format writes plain digits with no group separators and a leading
                        ' minus for negatives; 1500 stays 1500.
                        sFieldValue = iInteger.ToString("d")
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_ACCOUNT_ID
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = ""
                    Else
                        sFieldValue = iInteger.ToString("d")
                    End If
                    Exit Select
                ' Pictures are not converted. This Case has no statements and VB does not fall
                ' through to the next Case, so sFieldValue stays empty and the caller's default is
                ' returned.
                Case Framework.Database.FieldDataType.FLD_PICT
                Case Framework.Database.FieldDataType.FLD_CNAME
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        sFieldValue = ""
                    Else
                        sFieldValue = sRecord
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_FIRSTNAME
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        sFieldValue = ""
                    Else
                        sFieldValue = sRecord
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_LOGIC
                    bBoolean = cField.GetValue(cContact)
                    ' False becomes the text False, which is not empty, so logic fields never fall
                    ' back to the default.
                    If bBoolean = False Then
                        sFieldValue = "False"
                    Else
                        sFieldValue = bBoolean.ToString()
                    End If
                    Exit Select
            End Select

            ' This also covers every field type not listed in the Select, since those leave
            ' sFieldValue at String.Empty.
            If sFieldValue = String.Empty Then
                sFieldValue = sEmptyReturnStringValue
            End If
            Return sFieldValue

        Catch e As Exception
            ' Every error in the body, including the ACTFieldNotFound thrown above, is replaced by
            ' a new ACTFieldNotFound, so conversion failures are also reported as a missing field.
            Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")

        End Try

    End Function


    ''' <summary>
    ''' Returns one contact field as a token for a formula: text in double quotes, dates between #
    ''' signs, numbers bare. A leading uppercase CONTACT. is removed before the lookup through
    ''' GetContactFieldDescriptorByANY. Unlike GetTableValue, sEmptyReturnStringValue is never used;
    ''' empty values get placeholders that depend on the type. Any failure is rethrown as
    ''' ACTFieldNotFound.
    ''' </summary>
    Public Shared Function GetTableValueforMathFormula(ByVal HostFramework As ActFramework, ByVal FieldName As String, ByVal cContact As Contact, ByVal sEmptyReturnStringValue As String) As String

        Try

            Dim sFieldValue As String = String.Empty

            Dim cField As ContactFieldDescriptor
            Try
                ' The check is case-sensitive and removes eight characters. A name like
                ' contact.city is passed on unchanged, and the dotted fallback in
                ' GetContactFieldDescriptorByANY may still match it by its column name, city.
                If FieldName.StartsWith("CONTACT.") Then FieldName = FieldName.Substring(8)
                cField = GetContactFieldDescriptorByANY(FieldName, HostFramework)
            Catch ex As Exception
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            End Try

            If cField Is Nothing Then
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")
            End If

            Dim sRecord As String = Nothing
            Dim dDate As Date = Nothing
            Dim iInteger As Integer = 0
            Dim bBoolean As Boolean = False

            Select Case cField.ACTFieldType
                Case Framework.Database.FieldDataType.FLD_DATE
                    dDate = cField.GetValue(cContact)
                    If dDate = DateTime.MinValue Then
                        ' A missing date becomes the time-only literal #12:00:00 AM#. Other dates
                        ' go between # signs using VB's implicit date-to-string conversion, which
                        ' follows the current culture.
                        sFieldValue = "#12:00:00 AM#"
                    Else
                        sFieldValue = "#" & dDate & "#"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_CONTACT_DATE
                    dDate = cField.GetValue(cContact)
                    If dDate = DateTime.MinValue Then
                        sFieldValue = "#12:00:00 AM#"
                    Else
                        sFieldValue = "#" & dDate & "#"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_BIRTHDAY
                    dDate = cField.GetValue(cContact)
                    If dDate = DateTime.MinValue Then
                        sFieldValue = "#12:00:00 AM#"
                    Else
                        sFieldValue = "#" & dDate & "#"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_TIME
                    dDate = cField.GetValue(cContact)
                    If dDate = DateTime.MinValue Then
                        sFieldValue = "#12:00:00 AM#"
                    Else
                        sFieldValue = "#" & dDate & "#"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_CHAR, Framework.Database.FieldDataType.FLD_TEXT, Framework.Database.FieldDataType.FLD_LOOKUP, Framework.Database.FieldDataType.FLD_MTEXT_EXT
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        ' Empty text becomes String.Empty wrapped in double quotes, while the
                        ' phone, notes, amount, name and logic branches below write the same word
                        ' without quotes.
                        sFieldValue = """String.Empty"""
                    Else
                        sFieldValue = """" & sRecord & """"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_PHONE
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        sFieldValue = "String.Empty"
                    Else
                        sFieldValue = """" & sRecord & """"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_NOTES
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        sFieldValue = "String.Empty"
                    Else
                        ' Notes are turned from RTF into plain text before quoting, so formatting
                        ' codes do not reach the formula.
                        sFieldValue = """" & RTF.ConvertRTFtoTXT(sRecord, Nothing) & """"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_AMOUNT
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = "String.Empty"
                    Else
                        ' Amounts are quoted like text, so 250 becomes "250", while zero gives
                        ' String.Empty unquoted. Fractions are rounded half to even on the way
                        ' into the Integer.
                        sFieldValue = """" & iInteger.ToString & """"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_RATE
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = "0"
                    Else
                        ' Rates, numbers and account IDs are written bare. Zero becomes 0, and any
                        ' other value is the Integer converted implicitly, so 42 gives 42.
                        sFieldValue = iInteger
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_NUMERIC
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = "0"
                    Else
                        sFieldValue = iInteger
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_ACCOUNT_ID
                    iInteger = cField.GetValue(cContact)
                    If iInteger = 0 Then
                        sFieldValue = "0"
                    Else
                        sFieldValue = iInteger
                    End If
                    Exit Select
                ' Pictures produce an empty string, as do field types not listed here, because
                ' sFieldValue starts empty and no default is put in its place.
                Case Framework.Database.FieldDataType.FLD_PICT
                Case Framework.Database.FieldDataType.FLD_CNAME
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        sFieldValue = "String.Empty"
                    Else
                        sFieldValue = """" & sRecord & """"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_FIRSTNAME
                    sRecord = cField.GetValue(cContact)
                    If sRecord = Nothing Then
                        sFieldValue = "String.Empty"
                    Else
                        sFieldValue = """" & sRecord & """"
                    End If
                    Exit Select
                Case Framework.Database.FieldDataType.FLD_LOGIC
                    bBoolean = cField.GetValue(cContact)
                    If bBoolean = False Then
                        ' False is written as the word String.Empty and True as True.
                        sFieldValue = "String.Empty"
                    Else
                        sFieldValue = bBoolean.ToString()
                    End If
                    Exit Select
            End Select

            Return sFieldValue

        Catch e As Exception
            Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Contact")

        End Try

    End Function

    ''' <summary>
    ''' Convenience overload that takes the framework from CommonPlugin.ACTAPP, which must already
    ''' be set.
    ''' </summary>
    Public Shared Function GetContactMergeFields(ByVal lShowColumnNames As Boolean, ByVal isMyRecord As Boolean) As System.Collections.ArrayList
        Return GetContactMergeFields(lShowColumnNames, isMyRecord, CommonPlugin.ACTAPP.ActFramework)
    End Function

    ''' <summary>
    ''' Gets the ACT contact fields as a list of merge fields
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactMergeFields(ByVal lShowColumnNames As Boolean, ByVal isMyRecord As Boolean, ByVal ACTFM As ActFramework) As System.Collections.ArrayList
        ' Builds one merge field entry per contact field descriptor that has a display name, in
        ' descriptor order. Each entry carries the column name, display name, alias and table
        ' name. The text passed second is a label: it gets the prefix MY: when isMyRecord is set,
        ' and the table and column in brackets when lShowColumnNames is set. Example with both
        ' set: display name Phone, table TBL_CONTACT, column PHONE gives MY:Phone
        ' [TBL_CONTACT.PHONE].
        Dim oMyList As New ArrayList()

        Dim oFieldDesc As ContactFieldDescriptor
        For Each oFieldDesc In CType(ACTFM.Contacts, MutableEntities.MutableEntityManager).GetFieldDescriptors()
            ' Descriptors without a display name are left out of the list completely.
            If oFieldDesc.DisplayName IsNot Nothing Then
                If isMyRecord Then
                    If lShowColumnNames Then
                        oMyList.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDesc.ColumnName, "MY:" & oFieldDesc.DisplayName & " [" & oFieldDesc.TableName & "." & oFieldDesc.ColumnName & "]", oFieldDesc.ColumnName, oFieldDesc.DisplayName, oFieldDesc.Alias, oFieldDesc.TableName))
                    Else
                        oMyList.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDesc.ColumnName, "MY:" & oFieldDesc.DisplayName, oFieldDesc.ColumnName, oFieldDesc.DisplayName, oFieldDesc.Alias, oFieldDesc.TableName))
                    End If
                Else
                    If lShowColumnNames Then
                        oMyList.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDesc.ColumnName, oFieldDesc.DisplayName & " [" & oFieldDesc.TableName & "." & oFieldDesc.ColumnName & "]", oFieldDesc.ColumnName, oFieldDesc.DisplayName, oFieldDesc.Alias, oFieldDesc.TableName))
                    Else
                        oMyList.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(oFieldDesc.ColumnName, oFieldDesc.DisplayName, oFieldDesc.ColumnName, oFieldDesc.DisplayName, oFieldDesc.Alias, oFieldDesc.TableName))
                    End If
                End If
            End If
        Next

        Return oMyList
    End Function

    ''' <summary>
    ''' Gets the FieldDescriptor of any ACT! contact field with the name passed in.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As ContactFieldDescriptor
        ' Resolves a loosely written field name to a contact field descriptor. After removing a
        ' CONTACT prefix and a TBL_CONTACT. prefix, it tries alias, display name, column name and
        ' descriptor Name in that order, each compared without regard to case, and returns the
        ' first hit. If all four fail, a dotted name is tried again using the column name after
        ' its first dot. No match gives Nothing, and errors in the main lookups are rethrown.
        Try
            Dim oFieldDesc As ContactFieldDescriptor = Nothing

            ' The prefix test ignores case, and everything up to the first space is dropped, so
            ' contact Company becomes Company.
            If sFieldName.ToUpper.StartsWith("CONTACT ") Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If

            If sFieldName.ToUpper.StartsWith("TBL_CONTACT.") Then
                ' Twelve is the length of TBL_CONTACT., so tbl_contact.LASTNAME becomes LASTNAME.
                sFieldName = sFieldName.Substring(12)
            End If

            ' Each line searches only while nothing has been found; once there is a match, the
            ' Else on the next line returns it. The order matters: an alias that equals another
            ' field's display name wins over that display name.
            If oFieldDesc Is Nothing Then oFieldDesc = GetContactFieldDescriptorByAlias(HostFramework, sFieldName)
            If oFieldDesc Is Nothing Then oFieldDesc = GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName) Else Return oFieldDesc
            If oFieldDesc Is Nothing Then oFieldDesc = GetContactFieldDescriptorByColumnName(HostFramework, sFieldName) Else Return oFieldDesc
            If oFieldDesc Is Nothing Then oFieldDesc = GetContactFieldDescriptorByDataMember(HostFramework, sFieldName) Else Return oFieldDesc
            If oFieldDesc Is Nothing Then

                Dim sTableName As String
                Dim sColumnName As String
                ' Errors in this fallback block are swallowed and leave oFieldDesc as Nothing, so
                ' the method returns Nothing instead of throwing.
                Try
                    ' Only the text after the first dot is looked up, as a column name, so
                    ' ABC.CITY is searched as CITY.
                    If sFieldName.IndexOf(".") <> -1 Then
                        sTableName = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        sColumnName = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If oFieldDesc Is Nothing Then oFieldDesc = GetContactFieldDescriptorByColumnName(HostFramework, sColumnName)
                    End If

                    If oFieldDesc Is Nothing Then
                        ' These checks are case-sensitive and run after a leading CONTACT prefix
                        ' has already been removed above. They only act on a name that still
                        ' starts with uppercase CONTACT followed by a space.
                        If sFieldName.StartsWith("CONTACT ") Then
                            oFieldDesc = GetContactFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                        End If
                    End If

                    If oFieldDesc Is Nothing Then
                        If sFieldName.StartsWith("CONTACT ") Then
                            oFieldDesc = GetContactFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                        End If
                    End If

                    If oFieldDesc Is Nothing Then
                        If sFieldName.StartsWith("CONTACT ") Then
                            oFieldDesc = GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                        End If
                    End If

                Catch e As Exception

                End Try
            Else
                Return oFieldDesc
            End If

            If oFieldDesc Is Nothing Then Return Nothing

            Return oFieldDesc

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Gets the FieldDescriptor of any ACT! contact field with the display name passed in.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As ContactFieldDescriptor

        ' Linear, case-insensitive search over all contact field descriptors; the first one whose
        ' display name equals sDisplayName is returned, otherwise Nothing.
        Dim oFieldDescriptors = HostFramework.Contacts.GetContactFieldDescriptors()

        For Each oFieldDesc As ContactFieldDescriptor In oFieldDescriptors
            If (sDisplayName.ToUpper() = oFieldDesc.DisplayName.ToUpper()) Then Return oFieldDesc
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Gets the FieldDescriptor of any ACT! contact field with the column name passed in.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As ContactFieldDescriptor
        ' Linear, case-insensitive match on the database column name; the first descriptor found
        ' is returned, otherwise Nothing.
        Dim oFieldDescriptors = HostFramework.Contacts.GetContactFieldDescriptors()

        For Each oFieldDesc As ContactFieldDescriptor In oFieldDescriptors
            If (sColumnName.ToUpper() = oFieldDesc.ColumnName.ToUpper()) Then Return oFieldDesc
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the FieldDescriptor of any ACT! contact field with the Alias passed in.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAlias As String) As ContactFieldDescriptor
        ' Linear, case-insensitive match on the alias. Descriptors without an alias are skipped
        ' before comparing, and no match gives Nothing.
        Dim oFieldDescriptors = HostFramework.Contacts.GetContactFieldDescriptors()

        For Each oFieldDesc As ContactFieldDescriptor In oFieldDescriptors
            If Not oFieldDesc.Alias Is Nothing Then
                If (sAlias.ToUpper() = oFieldDesc.Alias.ToUpper()) Then Return oFieldDesc
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the FieldDescriptor of any ACT! contact field with the DataMember passed in.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Public Shared Function GetContactFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As ContactFieldDescriptor
        ' Compares sDatamember with each descriptor's Name property, ignoring case, and returns
        ' the first match or Nothing.
        Dim oFieldDescriptors = HostFramework.Contacts.GetContactFieldDescriptors()

        For Each oFieldDesc As ContactFieldDescriptor In oFieldDescriptors
            If (sDatamember.ToUpper() = oFieldDesc.Name.ToUpper()) Then Return oFieldDesc
        Next

        Return Nothing

    End Function


    ''' <summary>
    ''' Gets User contact
    ''' </summary>
    ''' <remarks>
    ''' This function returns an ACT User object
    ''' </remarks>
    ''' 
    Public Shared Function GetMyRecord(ByVal HostFramework As ActFramework) As Contact
        ' Hands the call straight to the framework's GetMyRecord; no lookup or caching happens
        ' here.
        Return HostFramework.Contacts.GetMyRecord()
    End Function

    ''' <summary>
    ''' Adds custom fields column into grid object.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub AddColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        ' Makes sure six hidden columns exist in the grid's root table, for groups, companies,
        ' opportunities, activities, histories and notes. Existing columns are found by
        ' DataMember, compared without regard to case, so a second call adds nothing. New columns
        ' are tagged FLD_CUSTOM, hidden, and offered in the field chooser so the user can show
        ' them.
        Try
            Dim bFoundGroup As Boolean = False
            Dim bFoundCompany As Boolean = False
            Dim bFoundOpportunities As Boolean = False
            Dim bFoundActivities As Boolean = False
            Dim bFoundHistories As Boolean = False
            Dim bFoundNotes As Boolean = False

            ' A single pass sets a flag for each of the six data members already present; the
            ' blocks below add only the ones still missing.
            For Each oGridColumn As Janus.Windows.GridEX.GridEXColumn In mGrid.RootTable.Columns
                If oGridColumn.DataMember.ToUpper = "Groups".ToUpper Then bFoundGroup = True
                If oGridColumn.DataMember.ToUpper = "Companies".ToUpper Then bFoundCompany = True
                If oGridColumn.DataMember.ToUpper = "Opportunities".ToUpper Then bFoundOpportunities = True
                If oGridColumn.DataMember.ToUpper = "Activities".ToUpper Then bFoundActivities = True
                If oGridColumn.DataMember.ToUpper = "Histories".ToUpper Then bFoundHistories = True
                If oGridColumn.DataMember.ToUpper = "Notes".ToUpper Then bFoundNotes = True
            Next

            If bFoundGroup = False Then
                Dim oColumnField As New Janus.Windows.GridEX.GridEXColumn
                With oColumnField
                    .Caption = "Groups"
                    .DataMember = "Groups"
                    .Key = "Groups"
                    .Tag = "FLD_CUSTOM"
                    .ShowInFieldChooser = True
                    .Visible = False
                End With
                mGrid.RootTable.Columns.Add(oColumnField)
            End If

            If bFoundCompany = False Then
                Dim oColumnField As New Janus.Windows.GridEX.GridEXColumn
                With oColumnField
                    .Caption = "Companies"
                    .DataMember = "Companies"
                    .Key = "Companies"
                    .Tag = "FLD_CUSTOM"
                    .ShowInFieldChooser = True
                    .Visible = False
                End With
                mGrid.RootTable.Columns.Add(oColumnField)
            End If

            If bFoundOpportunities = False Then
                Dim oColumnField As New Janus.Windows.GridEX.GridEXColumn
                With oColumnField
                    .Caption = "Opportunities"
                    .DataMember = "Opportunities"
                    .Key = "Opportunities"
                    .Tag = "FLD_CUSTOM"
                    .ShowInFieldChooser = True
                    ' Only the opportunities column allows up to five lines per cell.
                    .MaxLines = 5
                    .Visible = False
                End With
                mGrid.RootTable.Columns.Add(oColumnField)
            End If

            If bFoundActivities = False Then
                Dim oColumnField As New Janus.Windows.GridEX.GridEXColumn
                With oColumnField
                    .Caption = "Activities"
                    .DataMember = "Activities"
                    .Key = "Activities"
                    .Tag = "FLD_CUSTOM"
                    .ShowInFieldChooser = True
                    .Visible = False
                End With
                mGrid.RootTable.Columns.Add(oColumnField)
            End If


            If bFoundHistories = False Then
                Dim oColumnField As New Janus.Windows.GridEX.GridEXColumn
                With oColumnField
                    .Caption = "Histories"
                    .DataMember = "Histories"
                    .Key = "Histories"
                    .Tag = "FLD_CUSTOM"
                    .ShowInFieldChooser = True
                    .Visible = False
                End With
                mGrid.RootTable.Columns.Add(oColumnField)
            End If


            If bFoundNotes = False Then
                Dim oColumnField As New Janus.Windows.GridEX.GridEXColumn
                With oColumnField
                    .Caption = "Notes"
                    .DataMember = "Notes"
                    .Key = "Notes"
                    .Tag = "FLD_CUSTOM"
                    .ShowInFieldChooser = True
                    .Visible = False
                End With
                mGrid.RootTable.Columns.Add(oColumnField)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Adds field columns for IHS into grid object.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub AddColumnForIHSFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        ' Adds a hidden LocalTime column tagged WEB_SERVICE and offers it in the field chooser.
        ' Unlike AddColumnForCustomFields, it does not look for an existing LocalTime column
        ' before adding one.
        Try

            Dim oColumnField As New Janus.Windows.GridEX.GridEXColumn
            With oColumnField
                .Caption = "LocalTime"
                .DataMember = "LocalTime"
                .Key = "LocalTime"
                .Tag = "WEB_SERVICE"
                .ShowInFieldChooser = True
                .Visible = False
            End With
            mGrid.RootTable.Columns.Add(oColumnField)

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Adds columns for user defined internal fields into grid object.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        ' Creates the nine columns of the default contact layout through GridExColumnCreate, in
        ' the numbered order. All of them are FLD_CHAR fields of CONTACT, shown or hidden
        ' according to lVisible.
        Try
            '1
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "ID/STATUS", "ID/STATUS", "ID/Status", lVisible)
            '2
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "COMPANY", "COMPANY", "Company", lVisible)
            '3
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "CONTACT", "Contact", "Contact", lVisible)
            '4
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "PHONE", "PHONE", "Phone", lVisible)
            '5
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "ADDRESS_1", "ADDRESS_1", "Address 1", lVisible)
            '6
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "ADDRESS_2", "ADDRESS_2", "Address 2", lVisible)
            '7
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "STATE", "STATE", "State", lVisible)
            '8
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "CITY", "CITY", "City", lVisible)
            '9
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "ZIP_CODE", "ZIP_CODE", "ZIP Code", lVisible)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds columns for user defined internal fields into grid object.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub AddColumnsForDefaultLayoutPicker(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        ' Creates only the company and contact columns for the picker layout, with FLD_BIRTHDAY as
        ' the field type, shown or hidden according to lVisible.
        Try
            '2
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_BIRTHDAY, "CONTACT", "COMPANY", "COMPANY", "Company", lVisible)
            '3
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_BIRTHDAY, "CONTACT", "CONTACT", "Contact", "Contact", lVisible)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Adds columns for user defined internal fields into grid object.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean)
        ' Overload that passes False for lUpdateCaption.
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, lAddVirtual, False)
    End Sub

    ''' <summary>
    ''' Adds a hidden CONTACTID column, rebuilds the two virtual contact columns when asked, and
    ''' then creates one column per contact field descriptor. lVisible applies only to the
    ''' descriptor columns, and lUpdateCaption is passed through to GridExColumnCreate.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean, ByVal lUpdateCaption As Boolean)
        Try

            ' CONTACTID is always created hidden, whatever lVisible says.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Framework.Database.FieldDataType.FLD_CHAR, "CONTACT", "CONTACTID", "CONTACTID", "CONTACTID", False)

            If lAddVirtual = True Then

                Try
                    Dim oColumnVirtualAll As Janus.Windows.GridEX.GridEXColumn
                    Dim oColumnVirtualUser As Janus.Windows.GridEX.GridEXColumn

                    ' A virtual column is rebuilt only when a column with that key already exists.
                    ' It is removed and added again with fixed settings, visible and 100 wide.
                    ' When it is missing, nothing is added.
                    If Not GridEx.RootTable.Columns.Item("CONTACT Contacts - All") Is Nothing Then
                        GridEx.RootTable.Columns.Remove("CONTACT Contacts - All")

                        oColumnVirtualAll = New Janus.Windows.GridEX.GridEXColumn("CONTACT Contacts - All")
                        oColumnVirtualAll.ShowInFieldChooser = True
                        oColumnVirtualAll.Visible = True
                        oColumnVirtualAll.Width = 100
                        oColumnVirtualAll.Caption = "CONTACT Contacts - All"
                        ' Both virtual columns bind to the same data member and compare by
                        ' displayed text; they differ only in key, caption and FormatString.
                        oColumnVirtualAll.DataMember = "CONTACT Contact"
                        oColumnVirtualAll.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                        oColumnVirtualAll.FormatString = "CONTACT Contacts - All"
                        oColumnVirtualAll.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                        GridEx.RootTable.Columns.Add(oColumnVirtualAll)
                    End If

                    If Not GridEx.RootTable.Columns.Item("CONTACT Contacts - User Only") Is Nothing Then
                        GridEx.RootTable.Columns.Remove("CONTACT Contacts - User Only")

                        oColumnVirtualUser = New Janus.Windows.GridEX.GridEXColumn("CONTACT Contacts - User Only")
                        oColumnVirtualUser.ShowInFieldChooser = True
                        oColumnVirtualUser.Visible = True
                        oColumnVirtualUser.Width = 100
                        oColumnVirtualUser.Caption = "CONTACT Contacts - User Only"
                        oColumnVirtualUser.DataMember = "CONTACT Contact"
                        oColumnVirtualUser.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                        oColumnVirtualUser.FormatString = "CONTACT Contacts - User Only"
                        oColumnVirtualUser.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                        GridEx.RootTable.Columns.Add(oColumnVirtualUser)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            End If

            Dim cfield As ContactFieldDescriptor

            For Each cfield In HostFramework.Contacts.GetContactFieldDescriptors()
                ' Each column passes the display name as the fourth and sixth arguments, and the
                ' alias as the fifth, or the display name when the descriptor has no alias.
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, cfield.ACTFieldType, "CONTACT", cfield.DisplayName, IIf(cfield.Alias Is Nothing, cfield.DisplayName, cfield.Alias), cfield.DisplayName, lVisible, lUpdateCaption)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
