' Imports rows from a DataSet into Act! contacts and into records of the custom sub-entity table
' named by gStrTableName, as the DoWork handler of the bgwContact background worker in
' frmImporter. Each row goes through four stages. The mapping table splits the row's key-flagged
' cells into a contact key list and a custom-table key list. The contact is found by CONTACTID or
' by GetContactbySQL, or else created, and its mapped fields are written and saved. A custom
' record is then found by its ID or by GetEntitybyCriteria, or else added through a BindingSource,
' and is linked to the contact, filled from the mapping and saved. Both key lists must stay in the
' same order as the EntityFields and SubEntityFields lists passed in the arguments, since lookups
' go by position. Per-field failures are counted and sent to TrackError, the count ends up in
' gIntErrors, and progress and cancellation are checked once per row.
Imports System.Data
Imports System.Convert
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Interaction
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports Gallanex.Common.Data
Imports Microsoft.Office.Interop


Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form


#Region "Contact Entity"

    ' Contact Entity Support Routines
    ' -------------------------------
    Private Sub bgwContact_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwContact.DoWork

        ' Despite its name this counts failures, not rows. Each counting Catch adds one before
        ' calling TrackError, so the first counted failure is numbered 1, and the final value is
        ' copied to gIntErrors.
        Dim intRowsProcessed As Integer = 0
        ' Everything below sits in one Try, so an exception not caught by a per-field Try ends the
        ' whole import, including the rows not yet read.
        Try

            ' Get passed in arguments
            ' ------------------------------------------


            Dim dataImportedData As New DataSet
            Dim dataMappings As New DataSet

            ' e.Argument is an Object and is converted to BackgroundArgs at run time, so an
            ' argument of any other type throws and lands in the outer Catch before any row is
            ' read.
            Dim args As New BackgroundArgs
            args = e.Argument

            ' #### START #############################################################################

            'Set variables from arguments passed
            dataImportedData = args.ImportedData
            ' The two DataSet instances created above are replaced here. Only table 0 of each is
            ' read: the first holds the import rows, the second one row per column mapping.
            dataMappings = args.Mappings
            ' The names in this list give the meaning of each position in arContactLookup, so its
            ' order must match the order of key-flagged Contact rows in the mapping table.
            Dim arrayEntityFields As ArrayList = args.EntityFields
            ' Plays the same role for arybContactExclusions: the name at position N here labels
            ' the value at position N there.
            Dim arraySubEntityFields As ArrayList = args.SubEntityFields
            ' When 0, mapped contact fields are written only to newly created contacts. Any other
            ' value also overwrites the fields of contacts that were found.
            Dim intParentIndex As Integer = args.SelectedParentIndex
            ' Same rule for custom-table records: 0 fills only records added in this run, and
            ' anything else also refills found records.
            Dim intChildIndex As Integer = args.SelectedChildIndex
            ' Together with the attach-multiple checkbox, this decides whether a found custom
            ' record gets this contact added to its existing contacts or has them replaced by it.
            Dim boolCustomTableKey As Boolean = args.CustomTableKey

            ' LogFile gates every Log call in this handler, so with it off the only error trail is
            ' TrackError.
            If LogFile = True Then
                ' Debug Code
                Log("++++++++++++++++++++++++++++")
                Log("Contact")
                Log("++++++++++++++++++++++++++++")
            End If

            ' Declared Nothing just before the check, so the descriptor for gStrTableName is
            ' fetched on every run of this handler. It and the manager below are shared by all
            ' rows.
            Dim cedCustomEntityDescriptor As CustomEntityDescriptor = Nothing
            ' Set the cached entity descriptor
            If cedCustomEntityDescriptor Is Nothing Then cedCustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, gStrTableName)

            ' Get the sub entity manager
            Dim cesmCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cedCustomEntityDescriptor)
            ' The manager obtained above is passed to every entity lookup and field-descriptor
            ' lookup below, so all of them resolve against the same custom table.
            If LogFile = True Then Log("EntityDescriptor: " + cedCustomEntityDescriptor.Name.ToString)


            ' New custom records are created through this BindingSource's AddNew, so it must be
            ' bound to the entity list before the row loop starts.
            Dim tmpBindingSoure As New BindingSource
            Dim cesEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(cesmCustomEntityManager, Nothing, Nothing)
            tmpBindingSoure.DataSource = cesEntityList

            ' Import Time Test
            StartTime = Now

            ' Counts rows read, including a row that is then cancelled. It is sent to
            ' ReportProgress as the progress value, so ProgressPercentage carries a row number,
            ' for example 250 for the 250th row, not a percentage.
            Dim intContactCount As Integer

            ' Holds the time spent on the latest row, measured from IntermediateStartTime to
            ' IntermediateEndTime at the end of each pass.
            Dim timeIntermediateTime As TimeSpan


            intContactCount = 0


            ' Rows are read in table order, and each pass makes its own contact and record
            ' decisions. Nothing found for one row carries into the next, apart from the failure
            ' count and the shared entity list.
            If LogFile = True Then Log("============================DataRow For")
            ' For Each row in the incoming data
            ' ----------------------------------------------
            For Each row As DataRow In dataImportedData.Tables(0).Rows

                ' Incremented before reporting, so the first row reports 1. ReportProgress throws
                ' when the worker's WorkerReportsProgress is off, which would end the import in
                ' the outer Catch.
                intContactCount = intContactCount + 1

                ' Advise progress
                ' -----------------------
                bgwContact.ReportProgress(intContactCount)

                ' Check for cancel possibility
                ' --------------------------------------
                If bgwContact.CancellationPending Then
                    ' Cancellation is checked after the progress report and before any lookup, so
                    ' the row just reported is not imported. Control still reaches the gIntErrors
                    ' assignment after the loop.
                    e.Cancel = True
                    Exit For
                End If

                ' Intermediate Time
                IntermediateStartTime = Now

                'Create variables
                'объявляем переменную таблицы контактов
                If LogFile = True Then Log("Create contact lookup")
                ' Reset for each row, so a contact from the previous row is never reused when the
                ' lookup finds nothing.
                Dim contact As Contact = Nothing

                ' Holds the cells of key-flagged Contact mappings in mapping order. For example,
                ' mappings FirstName then LastName with cells A and B give {A, B}, and that order
                ' must match arrayEntityFields.
                Dim arContactLookup As New ArrayList


                ' Holds the key values of non-contact mappings. A DBNull, blank or whitespace-only
                ' cell adds an empty entry so the positions stay aligned, because the lookup by
                ' IndexOf on arraySubEntityFields depends on those positions.
                Dim arybContactExclusions As New ArrayList

                ' One pass over the mappings fills both key lists. Column 0 of a mapping names the
                ' import column, column 1 the target table and column 3 the key flag.
                For Each rowMap As DataRow In dataMappings.Tables(0).Rows


                    ' A mapping with DBNull in the key flag adds nothing to either list, but its
                    ' field can still be written later.
                    If Not rowMap.Item(3) Is DBNull.Value Then


                        ' The comparison is case-insensitive, so Contact, CONTACT and contact all
                        ' count as the contact table.
                        If rowMap.Item(1).ToString.ToUpper = "Contact".ToUpper Then

                            ' Create contact lookup arrayList for all contact table data required
                            'Distinct Or Composed ContactID Match - 1 -Composed Match
                            'Если 1, то составой ключ, если не 1 то ключ дифференцированный
                            If rowMap.Item(3) = True Then
                                ' Unlike the custom-table branch, a whitespace-only contact cell
                                ' is kept as it is rather than replaced by an empty string.
                                If row.Item(rowMap.Item(0)) IsNot DBNull.Value Then
                                    arContactLookup.Add(row(rowMap.Item(0).ToString).ToString)
                                Else
                                    ' An empty entry keeps the list aligned with arrayEntityFields
                                    ' when the cell is DBNull.
                                    arContactLookup.Add(String.Empty)
                                End If
                            End If
                        Else

                            ' Check exclusions
                            ' --------------------
                            If rowMap.Item(3) = True Then
                                If row.Item(rowMap.Item(0)) IsNot DBNull.Value Then
                                    ' Trim is used only for the test; a non-blank value is stored
                                    ' untrimmed, so ' 5 ' stays ' 5 '.
                                    If row.Item(rowMap.Item(0)).ToString.Trim <> "" Then
                                        arybContactExclusions.Add(row(rowMap.Item(0).ToString).ToString)
                                    Else
                                        arybContactExclusions.Add(String.Empty)
                                    End If
                                Else
                                    arybContactExclusions.Add(String.Empty)
                                End If
                            End If

                        End If
                    End If
                Next

                'Call contact table Import procedure

                ' contact table Import routine

                If LogFile = True Then Log("Contact lookup")

                'первоначальная загрузка или синхронизация
                If arrayEntityFields.Contains("CONTACTID") Then

                    ' Indexing by the position of CONTACTID needs arContactLookup to have at least
                    ' that many entries. A shorter list throws, and the outer Catch ends the
                    ' import.
                    Dim strContactID As String = ""

                    ' The ID is read from the same position that "CONTACTID" has in
                    ' arrayEntityFields. An empty value creates a new contact. A non-GUID value
                    ' throws in New Guid. No inner Try catches that, so it ends the whole import in
                    ' the outer Catch.
                    strContactID = arContactLookup(arrayEntityFields.IndexOf("CONTACTID")).ToString

                    ' The contact is fetched by its ID, and the first element of the result is
                    ' used when the result is not empty.
                    If strContactID.Trim <> "" Then
                        Dim clContactsByID As ContactList = HostFramework.Contacts.GetContactsByID(Nothing, New Guid() {New Guid(strContactID.ToString)})
                        ' With no match the contact stays Nothing, and the creation block below
                        ' makes a new contact instead.
                        If clContactsByID IsNot Nothing AndAlso clContactsByID.Count > 0 Then contact = clContactsByID(0)
                    End If

                Else

                    ' Without a CONTACTID key, matching is handed to GetContactbySQL with both
                    ' aligned lists. A Nothing result sends the row to contact creation.
                    contact = GetContactbySQL(arrayEntityFields, arContactLookup)

                End If


                ' Set only when the contact is created below. Together with intParentIndex it
                ' decides whether contact fields are written.
                Dim contactcreated As Boolean = False

                If LogFile = True Then Log("Is contact nothing")
                ' If the contact is nothing, create it
                ' ------------------------------------------------
                If contact Is Nothing Then
                    If LogFile = True Then Log("Contact is nothing")
                    ' The new contact gets its mapped fields from the loop below, which runs
                    ' whenever contactcreated is True, whatever intParentIndex holds.
                    contact = Me.HostFramework.Contacts.CreateContact
                    contactcreated = True

                    ' Despite its name this string is only log text listing the key fields and
                    ' their values. Traced with fields FIRSTNAME and LASTNAME and values A and B
                    ' it becomes FIRSTNAME,LASTNAME:,A,B, because the value loop sees a non-empty
                    ' string and puts a comma before each value.
                    Dim strErrorMessage As String = String.Empty

                    ' Entries may be ContactFieldDescriptor objects, which show their DisplayName,
                    ' or plain values, which show their ToString text.
                    For Each _field As Object In arrayEntityFields
                        'Создаем строку разделенную запятыми с перечнем обязательных полей
                        strErrorMessage = strErrorMessage + IIf(strErrorMessage = String.Empty, "", ",") + If(TypeOf _field Is ContactFieldDescriptor, CType(_field, ContactFieldDescriptor).DisplayName, _field.ToString)
                    Next

                    strErrorMessage = strErrorMessage + ":"
                    'контактные данные, строка значений разделенных запятыми
                    For Each boolErrorMessage As String In arContactLookup
                        strErrorMessage = strErrorMessage + IIf(strErrorMessage = String.Empty, "", ",") + boolErrorMessage.ToString
                    Next

                    ' The string is built only for this log line, so with LogFile off the work
                    ' above has no effect.
                    If LogFile = True Then Log("Contact Added Conditions = " + strErrorMessage)

                End If

                ' Only add if contact is new or the parent index is not 0
                ' ---------------------------------------------------
                If intParentIndex <> 0 Or contactcreated = True Then

                    If LogFile = True Then Log("============================Contact For")
                    ' Reset to Nothing at the top of each mapping, so a descriptor from an earlier
                    ' mapping never receives this mapping's value.
                    Dim fieldCustomFieldDescriptor As ContactFieldDescriptor = Nothing
                    ' This pass reads mapping columns by name: Table Name picks Contact rows,
                    ' Table Fields gives the contact field and Excel Fields the import column.
                    For Each rowMap As DataRow In dataMappings.Tables(0).Rows
                        ' Only process contact records
                        ' And where an excel field is supplied
                        ' -------------------------------------------

                        'Table Fields - DB
                        If rowMap.Item("Table Name").ToString.ToUpper = "Contact".ToUpper And rowMap.Item("Table Fields").ToString <> String.Empty Then
                            ' A failure on one contact field is tracked and counted, and the
                            ' remaining fields still get processed.
                            Try
                                'проверяем есть ли данные? если есть, то проверяем не пустое ли это поле таблице Бд контактов
                                fieldCustomFieldDescriptor = Nothing

                                ' A Nothing result is reported below through TrackError without
                                ' increasing the failure count.
                                fieldCustomFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(rowMap.Item("Table Fields").ToString, HostFramework)

                                ' Add the value to contact object (check for read only or empty column)
                                ' ----------------------------------------------------------
                                If fieldCustomFieldDescriptor IsNot Nothing Then
                                    'Добавляем значение в Контактный объект
                                    If fieldCustomFieldDescriptor.IsReadOnly = False And row.Item(rowMap.Item("Excel Fields")).ToString <> "" Then

                                        'Change in field values to suit the destination
                                        Select Case fieldCustomFieldDescriptor.ACTFieldType

                                            ' Type code 9 is written as Decimal here. Code 8,
                                            ' which the custom-table section also converts to
                                            ' Decimal, falls to Case Else here and is written as
                                            ' text.
                                            Case CType(9, FieldDataType)
                                                ' Convert throws on text that is not numeric. The
                                                ' Catch below tracks and counts it, and the field
                                                ' keeps its old value.
                                                fieldCustomFieldDescriptor.SetValue(contact, Convert.ToDecimal(row.Item(rowMap.Item("Excel Fields"))))
                                                'Меняем тип поля на integer
                                            Case CType(7, FieldDataType)
                                                ' Convert.ToInt32 rounds a Double cell to the
                                                ' nearest even integer on a tie, so 2.5 becomes 2
                                                ' and 3.5 becomes 4. Numeric text with a decimal
                                                ' point throws and is counted by the Catch.
                                                fieldCustomFieldDescriptor.SetValue(contact, Convert.ToInt32(row.Item(rowMap.Item("Excel Fields"))))
                                            ' Accepts TRUE, YES and 1 as True and FALSE, NO and 0
                                            ' as False, ignoring case. Any other text, such as Y,
                                            ' leaves the field unchanged, though the log line
                                            ' below still reports the value.
                                            Case CType(0, FieldDataType)
                                                If row.Item(rowMap.Item("Excel Fields")).ToString.ToUpper = "TRUE" Then
                                                    fieldCustomFieldDescriptor.SetValue(contact, True)
                                                ElseIf row.Item(rowMap.Item("Excel Fields")).ToString.ToUpper = "YES" Then
                                                    fieldCustomFieldDescriptor.SetValue(contact, True)
                                                ElseIf row.Item(rowMap.Item("Excel Fields")).ToString.ToUpper = "1" Then
                                                    fieldCustomFieldDescriptor.SetValue(contact, True)
                                                ElseIf row.Item(rowMap.Item("Excel Fields")).ToString.ToUpper = "FALSE" Then
                                                    fieldCustomFieldDescriptor.SetValue(contact, False)
                                                ElseIf row.Item(rowMap.Item("Excel Fields")).ToString.ToUpper = "NO" Then
                                                    fieldCustomFieldDescriptor.SetValue(contact, False)
                                                ElseIf row.Item(rowMap.Item("Excel Fields")).ToString.ToUpper = "0" Then
                                                    fieldCustomFieldDescriptor.SetValue(contact, False)
                                                Else
                                                End If
                                            Case Else
                                                ' Any other type code receives the cell's text
                                                ' unchanged.
                                                fieldCustomFieldDescriptor.SetValue(contact, row.Item(rowMap.Item("Excel Fields")).ToString)
                                        End Select

                                        If LogFile = True Then Log("AddContact field: " + fieldCustomFieldDescriptor.ToString + " value: " + row.Item(rowMap.Item("Excel Fields")).ToString)

                                    End If


                                Else
                                    ' Uses the current count as a prefix without increasing it and
                                    ' without a separating dot, so a missing descriptor is not
                                    ' part of gIntErrors.
                                    TrackError(intRowsProcessed.ToString + "Field  descriptor is empty: " + rowMap.Item("Table Fields").ToString, False)
                                End If
                            Catch ex As Exception
                                ' The count is raised before the message so the message carries
                                ' the new number. After this the loop goes on to the next mapping.
                                intRowsProcessed = intRowsProcessed + 1
                                TrackError(intRowsProcessed.ToString + ". Error: contact field not added: " + rowMap.Item("Table Fields").ToString + " reason: " + ex.Message, False)
                                If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
                                If LogFile = True Then Log(ex.Message)
                                If LogFile = True Then Log(ex.StackTrace)
                                If LogFile = True Then Log("-----------------------------------------------------------------------")
                            End Try

                        End If

                    Next
                    ' The Update after this log line saves all of the contact's field writes at
                    ' once. It has no Try of its own, so an exception there ends the import in the
                    ' outer Catch.
                    If LogFile = True Then Log("============================Contact For End")
                    ' Save the contact
                    ' ------------------------
                    contact.Update()

                    If LogFile = True Then Log("Contact Updated")

                End If

                ' The custom-table part needs the contact both to link the record and to name it
                ' in error messages.
                If Not contact Is Nothing Then


                    If LogFile = True Then Log("============================ImportRow For")

                    Dim Entity As CustomSubEntityGallanex = Nothing


                    ' Chooses between an ID lookup and a criteria lookup in the same way the
                    ' contact part does, with gStrTableName followed by ID as the key name.
                    If arraySubEntityFields.Contains(gStrTableName + "ID") Then

                        ' A non-empty value at the index of gStrTableName + "ID" must be GUID text,
                        ' or New Guid throws and the whole import stops. An empty value creates a
                        ' new record.
                        If arybContactExclusions(arraySubEntityFields.IndexOf(gStrTableName + "ID")).ToString.Trim <> "" Then
                            Dim gStrEntityId As New Guid(arybContactExclusions(arraySubEntityFields.IndexOf(gStrTableName + "ID")).ToString)

                            ' A Nothing result here, or from GetEntitybyCriteria below, leads to a
                            ' new record being added.
                            Entity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(gStrEntityId, cesmCustomEntityManager)
                        End If

                    Else

                        ' Criteria matching gets both aligned lists, so the order of
                        ' SubEntityFields must match the order of the key values.
                        Entity = GetEntitybyCriteria(arraySubEntityFields, arybContactExclusions, cesmCustomEntityManager)

                    End If


                    ' Set only when a record is added. It forces the field block below to run even
                    ' when intChildIndex is 0.
                    Dim entityAdded As Boolean = False

                    ' If nothing - create new row and add the Contact and Import Date
                    ' ------------------------------------------------------------------------
                    If Entity Is Nothing Then
                        ' AddNew creates the record through the bound entity list, and the CType
                        ' requires the list to yield CustomSubEntityGallanex items.
                        Entity = CType(tmpBindingSoure.AddNew, CustomSubEntityGallanex)
                        entityAdded = True

                        'она не пустая, значит установливаем контактную информацию
                        If LogFile = True Then Log("Entity Added")

                        'Устанавливаем контактные данные контактного объекта
                        Entity.SetContacts(Me.HostFramework.Contacts.GetContactAsContactList(contact))
                        'Set field descriptor
                        ' Add mandatory fields
                        Dim CustomFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                        'Устанавливаем дескриптор полей 
                        'Get the field by passing string associated with the field DESCRIPTOR this returns the CustomEntityFieldDescriptor/ ACT.FIELDNAME
                        CustomFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Imported_Date", cesmCustomEntityManager)

                        ' The value is written through the alias lookup, so Imported_Date must
                        ' resolve by alias as well as by the lookup tested here. If the alias
                        ' lookup gives Nothing, the call throws and the import ends.
                        If CustomFieldDescriptor IsNot Nothing Then
                            'Set value (Entity Date, database value)
                            ' этот метод задает значение поля
                            ' SetValue (Custom Entity Object (Entity), Value of paramter Type -  in this instance DateTime)
                            ' the fields  value wi be Now so the date and time that the import is occuring
                            Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("Imported_Date", cesmCustomEntityManager).SetValue(Entity, Now)
                        End If

                    Else


                        ' If there is a custom table relationship
                        ' ------------------------------------------------
                        ' attaches the contact object to the custom entity row


                        ' Add code to add contact rowid to relationship
                        ' ---------------------------------------------
                        If boolCustomTableKey = True And Me.cbxAttachMultipleEntitiesToCustomTable.Checked = True And cbxAttachMultipleEntitiesToCustomTable.Enabled = True Then
                            ' All three conditions must hold, so an unchecked or disabled checkbox
                            ' sends the row to the replace branch even when boolCustomTableKey is
                            ' True.
                            Try

                                ' Set the custom entity contact to each and every contact specified
                                ' Add a contact into the existing list of contacts from the 
                                ' custom entity rowEntity scope
                                Dim contactsMainContacts As ContactList = Entity.GetContacts(Nothing)
                                If contactsMainContacts IsNot Nothing Then
                                    ' VB arrays are declared by upper bound, so Count gives Count
                                    ' + 1 slots. With two existing contacts, slots 0 and 1 take
                                    ' their IDs and slot 2 takes this contact's ID. A contact
                                    ' already attached appears twice in the array.
                                    Dim arContactList(contactsMainContacts.Count) As Guid

                                    ' Add the contact list contacts to the new array
                                    ' ------------------------------------------------------------
                                    For intGuid As Integer = 0 To contactsMainContacts.Count - 1
                                        arContactList(intGuid) = contactsMainContacts(intGuid).ID
                                    Next

                                    ' Add the additional contact id for the table to the array of contacts
                                    ' -------------------------------------------------------------------------------
                                    arContactList(contactsMainContacts.Count) = contact.ID

                                    ' Add the array to Contactsdb class to get a contact list
                                    ' --------------------------------------------------------------------------
                                    Entity.SetContacts(Gallanex.Common.Classes.Contacts.GetContactListByIDs(Me.HostFramework, Nothing, arContactList))
                                    ' This branch saves at once, and the Update after the field
                                    ' block may save the record a second time.
                                    Entity.Update()

                                Else
                                    ' When GetContacts returns Nothing, the record's contact list
                                    ' is set to this contact alone.
                                    Entity.SetContacts(Me.HostFramework.Contacts.GetContactAsContactList(contact))
                                    Entity.Update()
                                End If

                            Catch ex As Exception
                                ' A failure while appending contacts is tracked and counted, and
                                ' the row goes on to its field mapping.
                                Dim str As String = ""
                                intRowsProcessed = intRowsProcessed + 1
                                TrackError(intRowsProcessed.ToString + ". Error: contact not attached to entity: " + ex.Message + "Contact: " + contact.ID.ToString, False)
                            End Try
                        Else
                            ' Here the record's contacts are replaced by this one contact. The
                            ' change is saved by the Update after the field block, which runs for
                            ' a found record only when intChildIndex is not 0.
                            Entity.SetContacts(Me.HostFramework.Contacts.GetContactAsContactList(contact))
                        End If
                    End If


                    ' Mirrors the contact rule: fields go to every added record, and to found
                    ' records only when intChildIndex is not 0.
                    If intChildIndex <> 0 Or entityAdded = True Then
                        'если 0 значит создаем объект

                        For Each rowMapAddress As DataRow In dataMappings.Tables(0).Rows

                            'если это поле не контактное, и если значение Tabel Fields не пустая строка; присутствует связка таблиц
                            If rowMapAddress.Item(1).ToString.ToUpper <> "Contact".ToUpper And rowMapAddress.Item(2).ToString <> "" Then

                                Dim strFieldName As String = Nothing
                                ' ACT! field name
                                strFieldName = rowMapAddress.Item(2).ToString
                                ' INPUT! Field name
                                Dim strImportField As String = Nothing
                                strImportField = rowMapAddress.Item(0).ToString

                                If LogFile = True Then Log("strFieldName: " + strFieldName + "  strImportField: " + strImportField)

                                If LogFile = True Then Log("============================ImportColumn For")

                                ' Finds the import column whose Caption equals the mapping's
                                ' column name. With no match, the mapping writes nothing and
                                ' reports no error.
                                For intExcelFields As Integer = 0 To dataImportedData.Tables(0).Columns.Count - 1
                                    'выбираем поле импорта

                                    If dataImportedData.Tables(0).Columns(intExcelFields).Caption.ToString = strImportField Then

                                        ' Get the field
                                        ' ----------------------------------------------------------
                                        'Устанавливаем значение поля записи (СustomEntityFieldDescriptor)
                                        Dim entityFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(strFieldName, cesmCustomEntityManager)

                                        ' Exact, case-sensitive match on the field name. This
                                        ' mapping sets the record manager from a user name instead
                                        ' of writing a field, and the descriptor found above is
                                        ' not used.
                                        If strFieldName = "Record Manager" Then


                                            Dim strRecordManager As String = Nothing
                                            'Устанавливаем менеджера записи для этой записи
                                            strRecordManager = row(intExcelFields).ToString

                                            ' A user name that GetUser does not find is reported
                                            ' through TrackError without increasing the failure
                                            ' count.
                                            If Not HostFramework.Users.GetUser(strRecordManager) Is Nothing Then
                                                'устанавливаем пользователя как менеджера записи
                                                Entity.SetRecordManager(HostFramework.Users.GetUser(strRecordManager))
                                            Else
                                                TrackError(intRowsProcessed.ToString + "Record manager not changed to: value: " + strRecordManager, False)
                                            End If
                                        Else

                                            ' A field name that resolves to no descriptor is
                                            ' skipped without any error or log entry.
                                            If entityFieldDescriptor IsNot Nothing Then

                                                ' Custom Entity Field Values
                                                ' -------------------------------
                                                Select Case entityFieldDescriptor.ACTFieldType

                                                    ' All of these type codes are written as the cell's
                                                    ' text.
                                                    Case CType(1, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)

                                                        Try
                                                            'Устанавливаем значение  поля величенным значением из таблицы
                                                            'Преобразуем в строку
                                                            If Not IsDBNull(row(intExcelFields)) Then

                                                                Dim strValue As String = Nothing

                                                                strValue = row(intExcelFields).ToString
                                                                ' In VB a string compared with Nothing is compared
                                                                ' with an empty string, so both tests reject only
                                                                ' blank text. A blank or whitespace cell leaves the
                                                                ' field as it was, while other text is written
                                                                ' untrimmed.
                                                                If strValue.Trim <> Nothing And strValue.Trim <> "" Then

                                                                    ' Set Field Value
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, strValue)

                                                                    If LogFile = True Then Log("Char: " + strValue)

                                                                End If

                                                            End If

                                                        Catch ex As Exception

                                                            ' Add track error
                                                            intRowsProcessed = intRowsProcessed + 1
                                                            TrackError(intRowsProcessed.ToString + ". Error: field not added: " + strFieldName + " value: " + row(intExcelFields).ToString + " reason: " + ex.Message + "Contact: " + contact.ID.ToString, False)

                                                        End Try

                                                        'обработка числовых значений
                                                    Case CType(7, FieldDataType)
                                                        Try
                                                            'Устанавливаем значение поля величенным значением из таблицы
                                                            'Преобразуем в число Integer


                                                            If Not IsDBNull(row(intExcelFields)) Then

                                                                Dim intNumber As Int32 = 0

                                                                ' A cell typed Double goes through text: CStr,
                                                                ' StripNonNumeric, Convert.ToInt64, then CInt. CInt
                                                                ' throws on a value beyond the Int32 range, and the
                                                                ' Catch counts it.
                                                                If TypeOf row(intExcelFields) Is Double Then

                                                                    intNumber = CInt(Convert.ToInt64(Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(row(intExcelFields)))))

                                                                    ' Both branches write, so a Double cell that
                                                                    ' converts to 0 sets the field to 0, while a text or
                                                                    ' other cell that converts to 0 leaves the field
                                                                    ' unchanged.
                                                                    If intNumber = 0 Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, intNumber)
                                                                        If LogFile = True Then Log("Number: " + intNumber.ToString)
                                                                    ElseIf intNumber <> 0 Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, intNumber)
                                                                        If LogFile = True Then Log("Number: " + intNumber.ToString)
                                                                    End If
                                                                ElseIf TypeOf row(intExcelFields) Is String Then
                                                                    ' Trim is called late-bound on the cell, so a blank
                                                                    ' text cell is skipped before conversion.
                                                                    If Not row(intExcelFields).Trim = "" Then

                                                                        intNumber = CInt(Convert.ToInt64(Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(row(intExcelFields)))))

                                                                        If intNumber <> 0 Then
                                                                            Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, intNumber)
                                                                            If LogFile = True Then Log("Number: " + intNumber.ToString)
                                                                        End If
                                                                    End If

                                                                Else
                                                                    ' Other cell types are compared with 0 late-bound,
                                                                    ' so a zero value of any numeric type is skipped
                                                                    ' before conversion.
                                                                    If Not row(intExcelFields) = 0 Then
                                                                        intNumber = CInt(Convert.ToInt64(Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(row(intExcelFields)))))

                                                                        If intNumber <> 0 Then
                                                                            Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, intNumber)
                                                                            If LogFile = True Then Log("Number: " + intNumber.ToString)
                                                                        End If
                                                                    End If

                                                                End If

                                                            End If

                                                        Catch ex As Exception
                                                            intRowsProcessed = intRowsProcessed + 1

                                                            ' Add track error
                                                            TrackError(intRowsProcessed.ToString + ". Error: field not added: " + strFieldName + " value: " + row(intExcelFields).ToString + " reason: " + ex.Message + "Contact: " + contact.ID.ToString, False)

                                                        End Try

                                                    ' Codes 8 and 9 follow the same path as the integer
                                                    ' case, but the stripped text is converted with
                                                    ' Convert.ToDecimal.
                                                    Case CType(8, FieldDataType), CType(9, FieldDataType)


                                                        Try
                                                            'Устанавливаем значение поля величенным значением из таблицы
                                                            'Преобразуем в число Decimal

                                                            If Not IsDBNull(row(intExcelFields)) Then

                                                                Dim decRate As Decimal = 0

                                                                If TypeOf row(intExcelFields) Is Double Then

                                                                    decRate = Convert.ToDecimal(Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(row(intExcelFields))))

                                                                    ' As in the integer case, a Double cell converting
                                                                    ' to 0 is written, while a text or other cell
                                                                    ' converting to 0 is skipped.
                                                                    If decRate = 0 Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, decRate)
                                                                        If LogFile = True Then Log("Number: " + decRate.ToString)
                                                                    ElseIf decRate <> 0 Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, decRate)
                                                                        If LogFile = True Then Log("Number: " + decRate.ToString)
                                                                    End If
                                                                ElseIf TypeOf row(intExcelFields) Is String Then
                                                                    If Not row(intExcelFields).Trim = "" Then

                                                                        decRate = Convert.ToDecimal(Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(row(intExcelFields))))

                                                                        If decRate <> 0 Then
                                                                            Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, decRate)
                                                                            If LogFile = True Then Log("Number: " + decRate.ToString)
                                                                        End If
                                                                    End If

                                                                Else
                                                                    If Not row(intExcelFields) = 0 Then
                                                                        decRate = Convert.ToDecimal(Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(row(intExcelFields))))

                                                                        If decRate <> 0 Then
                                                                            Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, decRate)
                                                                            If LogFile = True Then Log("Number: " + decRate.ToString)
                                                                        End If
                                                                    End If

                                                                End If

                                                            End If

                                                        Catch ex As Exception
                                                            intRowsProcessed = intRowsProcessed + 1

                                                            ' Add track error
                                                            TrackError(intRowsProcessed.ToString + ". Error: field not added: " + strFieldName + " value: " + row(intExcelFields).ToString + " reason: " + ex.Message + "Contact: " + contact.ID.ToString, False)

                                                        End Try

                                                    ' Codes 10 and 13 take a date. A cell that IsDate
                                                    ' rejects is skipped without any error.
                                                    Case CType(10, FieldDataType), CType(13, FieldDataType)


                                                        Try
                                                            'Устанавливаем означения поля как значение DATE из таблицы
                                                            'проверка если строка равна DATE то эта функция вернет ТРУ
                                                            If Not IsDBNull(row(intExcelFields)) Then

                                                                If IsDate(row(intExcelFields)) Then

                                                                    Dim strDate As DateTime = Nothing

                                                                    ' Implicit conversion from the cell's object to
                                                                    ' DateTime. A cell that passed IsDate converts.
                                                                    strDate = row(intExcelFields)

                                                                    ' A DateTime compared with Nothing is compared with
                                                                    ' DateTime.MinValue, so a cell holding that minimum
                                                                    ' is not written. IsDate on a DateTime is always
                                                                    ' True.
                                                                    If Not strDate = Nothing And IsDate(strDate) = True Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, strDate)
                                                                        If LogFile = True Then Log("AnnualEvent/Date: " + strDate.ToString)
                                                                    End If
                                                                End If
                                                            End If

                                                        Catch ex As Exception

                                                            ' Add track error
                                                            intRowsProcessed = intRowsProcessed + 1

                                                            ' Add track error
                                                            TrackError(intRowsProcessed.ToString + ". Error: field not added: " + strFieldName + " value: " + row(intExcelFields).ToString + " reason: " + ex.Message + "Contact: " + contact.ID.ToString, False)

                                                        End Try

                                                        'это поле как ПАРАМЕТР DATETIME из таблицы
                                                    Case CType(12, FieldDataType)

                                                        ' Code 12 uses the same date checks but is logged as
                                                        ' DateTime, and the full value, date and time, is
                                                        ' written.
                                                        Try
                                                            'проверка если строка равна DATE TIME то эта функция вернет ТРУ
                                                            If Not IsDBNull(row(intExcelFields)) Then

                                                                Dim strDateTime As DateTime = Nothing

                                                                If IsDate(row(intExcelFields)) Then

                                                                    strDateTime = row(intExcelFields)

                                                                    If Not strDateTime = Nothing And IsDate(strDateTime) = True Then
                                                                        Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, strDateTime)
                                                                        If LogFile = True Then Log("DateTime: " + strDateTime.ToString)
                                                                    End If
                                                                End If

                                                            End If
                                                        Catch ex As Exception

                                                            ' Add track error
                                                            intRowsProcessed = intRowsProcessed + 1

                                                            ' Add track error
                                                            TrackError(intRowsProcessed.ToString + ". Error: field not added: " + strFieldName + " value: " + row(intExcelFields).ToString + " reason: " + ex.Message + "Contact: " + contact.ID.ToString, False)

                                                        End Try
                                                        'это поле как ПАРАМЕТР TIME из таблицы
                                                    Case CType(11, FieldDataType)
                                                        'Устанавливаем означение поля как значение TIME из таблицы

                                                        Try

                                                            ' Unlike the date cases, no IsDate test comes before
                                                            ' the conversion below, so a non-date cell throws on
                                                            ' conversion and the Catch counts it.
                                                            If Not IsDBNull(row(intExcelFields)) Then

                                                                ' Only TimeOfDay is written, so 14:30 on any date
                                                                ' stores 14:30. A midnight value with no date part
                                                                ' equals DateTime.MinValue and is skipped by the
                                                                ' check below.
                                                                Dim strTime As DateTime = Nothing

                                                                strTime = row(intExcelFields)

                                                                'проверка если строка равна TIME то эта функция вернет ТРУ
                                                                If Not strTime = Nothing And IsDate(strTime) = True Then
                                                                    'Устанавливает ,означения поля как Значение -Time из таблицы
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, strTime.TimeOfDay)
                                                                    If LogFile = True Then Log("Time: " + strTime.ToString)
                                                                End If

                                                            End If

                                                        Catch ex As Exception

                                                            ' Add track error
                                                            intRowsProcessed = intRowsProcessed + 1

                                                            ' Add track error
                                                            TrackError(intRowsProcessed.ToString + ". Error: field not added: " + strFieldName + " value: " + row(intExcelFields).ToString + " reason: " + ex.Message + "Contact: " + contact.ID.ToString, False)

                                                        End Try
                                                        'это раздел (категория) теперь устанавливаем значение в Yes/ No из таблицы
                                                    Case CType(0, FieldDataType)
                                                        ' Code 0 accepts more tokens here than in the
                                                        ' contact section: T, TRUE, Y, YES and 1 for True,
                                                        ' and F, FALSE, N, NO and 0 for False.
                                                        Try
                                                            'проверка если строка равна YesNo то эта функция вернет ТРУ
                                                            If Not IsDBNull(row(intExcelFields)) Then

                                                                ' Unrecognised text, such as MAYBE, leaves the field
                                                                ' unchanged and is not counted as a failure.
                                                                Dim strYesNo As String = Nothing

                                                                ' Trimmed before matching, so ' yes ' counts as YES.
                                                                ' Letter tokens are upper-cased, and the digits are
                                                                ' compared as they are.
                                                                strYesNo = Trim(row(intExcelFields).ToString)

                                                                Dim boolYesNo As Boolean = False

                                                                If strYesNo.ToUpper = "T" Or strYesNo.ToUpper = "TRUE" Or strYesNo.ToUpper = "Y" Or strYesNo.ToUpper = "YES" Or strYesNo = "1" Then
                                                                    boolYesNo = True
                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, boolYesNo)
                                                                    If LogFile = True Then Log("YesNo: " + boolYesNo.ToString)
                                                                ElseIf strYesNo.ToUpper = "F" Or strYesNo.ToUpper = "FALSE" Or strYesNo.ToUpper = "N" Or strYesNo.ToUpper = "NO" Or strYesNo = "0" Then

                                                                    boolYesNo = False

                                                                    Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, cesmCustomEntityManager).SetValue(Entity, boolYesNo)
                                                                    If LogFile = True Then Log("YesNo: " + boolYesNo.ToString)
                                                                End If
                                                            End If
                                                        Catch ex As Exception

                                                            ' Add track error
                                                            intRowsProcessed = intRowsProcessed + 1

                                                            ' Add track error
                                                            TrackError(intRowsProcessed.ToString + ". Error: field not added: " + strFieldName + " value: " + row(intExcelFields).ToString + " reason: " + ex.Message + "Contact: " + contact.ID.ToString, False)

                                                        End Try

                                                    ' Type code 14 has an empty case, so mapped fields
                                                    ' of that type are never written here. Codes not
                                                    ' listed in any case fall through untouched as well.
                                                    Case CType(14, FieldDataType)

                                                End Select

                                            End If

                                        End If

                                        ' Stops at the first matching column, whether or not its
                                        ' value was written.
                                        Exit For

                                    End If

                                Next

                                If LogFile = True Then Log("============================ImportColumn For End")
                            End If

                        Next
                        If LogFile = True Then Log("============================ImportRow For End")
                        ' Write the row
                        'сохраняем строку с данными
                        Try
                            ' A failed save is reported with the current count but does not
                            ' increase it. The contact saved earlier for this row stays saved.
                            Entity.Update()
                        Catch ex As Exception
                            ' Add track error
                            TrackError(intRowsProcessed.ToString + ". Error: " + ex.Message, False)
                        End Try

                    End If

                End If


                ' Get Intermediate Time
                ' ---------------------------------------------
                IntermediateEndTime = Now

                ' Get the difference
                ' -------------------------------------
                timeIntermediateTime = IntermediateEndTime.Subtract(IntermediateStartTime)

            Next
            If LogFile = True Then Log("============================Contact For End")

            ' gIntErrors counts the field failures caught in the custom table and contact sections
            ' and failed contact attachments. Missing descriptors, unknown record managers and
            ' entity update failures are logged without being counted. A cancelled run still
            ' reaches this line; a run ended by an exception sets the count in the Catch below.
            gIntErrors = intRowsProcessed


        Catch ex As Exception

            ' Any exception not caught per field ends the run here, for example a bad GUID, a
            ' failed contact Update or a failed lookup. Rows saved earlier stay saved, the error
            ' is tracked, and gIntErrors takes the count including it.
            intRowsProcessed = intRowsProcessed + 1
            TrackError(intRowsProcessed.ToString + ". Error: import stopped: " + ex.Message, False)
            gIntErrors = intRowsProcessed
            If LogFile = True Then Log("--------------ERROR---Import Contact Data------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")

        End Try
    End Sub

#End Region

End Class
