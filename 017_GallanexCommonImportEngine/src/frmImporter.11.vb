' Imports data rows into Act as companies plus records of a custom sub-entity table linked to
' those companies, running inside a background worker. For each row, the handler finds or creates
' the parent company from the mapping rows flagged for matching, and may write the mapped company
' fields. It then finds or creates the sub-entity, links it to that company and may write its
' mapped fields. Per-field failures go to TrackError and the loop moves on, while any unhandled
' exception ends the whole run; the error count is handed back through gIntErrors.
#Region " Imports "

Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Shared
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities


#End Region

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form


#Region " Import Companies "

    ''' <summary>
    ''' Everything comes from the BackgroundArgs in e.Argument: the imported DataSet, whose first
    ''' table holds one row per record, and the mappings DataSet, whose first table holds one row
    ''' per mapped column. SelectedParentIndex and SelectedChildIndex decide whether existing
    ''' companies and sub-entities get their fields overwritten; 0 means only newly created records
    ''' are filled in. CustomTableKey, together with a checkbox, decides whether a found sub-entity
    ''' keeps its existing company links. The table being imported is named by gStrTableName.
    ''' </summary>
    Private Sub bgwCompany_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwCompany.DoWork

        ' intErrors numbers the messages sent to TrackError and becomes gIntErrors. Several report
        ' paths below do not raise it, so it need not equal the number of messages logged.
        Dim intErrors As Integer = 0

        Try

            '=== Declarations

            Dim dtsData As New DataSet
            Dim dtsMappings As New DataSet
            Dim args As New BackgroundArgs
            Dim objFieldList As ArrayList
            Dim lstSubEntityFields As ArrayList
            Dim intSelectedIndexCompany As Integer
            Dim intSelectedIndexChild As Integer
            Dim CustomTableKey As Boolean
            Dim intCount As Integer

            '=== initialisation
            args = e.Argument
            dtsData = args.ImportedData
            dtsMappings = args.Mappings
            ' objFieldList names the company fields used to find an existing company, and
            ' lstSubEntityFields names those used to find an existing sub-entity. Lookups take a
            ' value by the field's index in these lists, so their order must match the order of
            ' the flagged mapping rows.
            objFieldList = args.EntityFields()  'get the name of the fields set by a binding source
            lstSubEntityFields = args.SubEntityFields()
            intSelectedIndexCompany = args.SelectedParentIndex
            intSelectedIndexChild = args.SelectedChildIndex
            CustomTableKey = args.CustomTableKey


            If LogFile = True Then Log("++++++++++++++++++++++++++++")
            If LogFile = True Then Log("company")
            If LogFile = True Then Log("++++++++++++++++++++++++++++")

            '=== Local variables


            '=== Entity Descriptor
            Dim objEntityDesc As CustomEntities.CustomEntityDescriptor = Nothing
            ' objEntityDesc is Nothing at this point, so the descriptor is always loaded; the
            ' manager, the entity list and every field lookup below depend on it.
            If objEntityDesc Is Nothing Then objEntityDesc = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, gStrTableName)

            '=== CustomSubEntity Manager
            Dim objEntityManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(objEntityDesc)

            If LogFile = True Then Log("EntityDescriptor: " & objEntityDesc.Name.ToString)

            '=== binding source
            Dim bsoEntity As New BindingSource

            '=== define list data source
            Dim lstEntities As CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(objEntityManager, Nothing, Nothing)
            '=== bind the list
            bsoEntity.DataSource = lstEntities

            ' b records when the import started; g and k below bracket each row, so swRow holds
            ' that row's elapsed time.
            b = Now()

            intcount = 0
            Dim swRow As TimeSpan
            If LogFile = True Then Log("============================DataRow For")

            '=== Loop for each Data Row
            For Each rowData As DataRow In dtsData.Tables(0).Rows


                ' intcount is the 1-based number of the row being processed and is passed to
                ' ReportProgress as the progress value, so the progress handler receives a row
                ' number rather than a percentage.
                intcount = intcount + 1
                bgwCompany.ReportProgress(intcount)
                ' Cancellation is checked before any work on the row, so the row in hand is left
                ' untouched while rows already processed stay saved. Setting e.Cancel lets the
                ' worker report the run as cancelled.
                If bgwCompany.CancellationPending Then

                    '=== on cancel
                    e.Cancel = True
                    Exit For
                End If

                g = Now()

                '=== GET the Entity
                Dim objEntity As Company = Nothing

                '=== We need to find the company for this relationship

                Dim companyFields As New ArrayList
                Dim CompanyValues As New ArrayList

                ' Splits the mapping rows flagged in column 3 into two value lists. Rows whose
                ' column 1 is "company" (compared without case) feed CompanyValues; every other
                ' table feeds companyFields, which holds the sub-entity match values. Column 0
                ' names the import column the value is read from. Rows with DBNull or False in
                ' column 3 are skipped.
                For Each cI As DataRow In dtsMappings.Tables(0).Rows

                    If Not cI(3) Is DBNull.Value Then

                        If cI(1).ToString.ToUpper = "company".ToUpper Then

                            If cI(3) = True Then
                                If Not rowData(cI(0)) Is DBNull.Value Then
                                    CompanyValues.Add(rowData.Item(cI(0).ToString).ToString)
                                Else
                                    ' An empty string takes the place of DBNull so each value
                                    ' stays at the same position as its field in objFieldList or
                                    ' lstSubEntityFields.
                                    CompanyValues.Add(String.Empty)
                                End If
                            End If
                        Else

                            If cI(3) = True Then
                                If Not rowData(cI(0)) Is DBNull.Value Then
                                    companyFields.Add(rowData.Item(cI(0).ToString).ToString)
                                Else
                                    companyFields.Add(String.Empty)
                                End If
                            End If

                        End If

                    End If

                Next
                ' find the company by field choice
                '=== lets find the company based on the choices made by the user
                If objFieldList.Contains("COMPANYID") Then

                    Dim strCompanyID As String = ""
                    ' CompanyValues is indexed by the position of COMPANYID in objFieldList: with
                    ' objFieldList = {"COMPANY", "COMPANYID"}, the ID is read from
                    ' CompanyValues(1). When COMPANYID is present, no other criteria are used.
                    strCompanyID = CompanyValues(objFieldList.IndexOf("COMPANYID"))

                    ' A non-empty value must parse as a GUID. A malformed cell makes New Guid
                    ' throw, and the outer Catch then stops the whole import, not just this row.
                    ' An empty cell creates a new company.
                    If strCompanyID.Trim <> "" Then
                        ' Looks the company up by that single GUID and takes the first hit. No hit
                        ' leaves objEntity Nothing, so a new company is created below.
                        Dim lstFound As CompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {New Guid(strCompanyID.ToString)})
                        If Not lstFound Is Nothing AndAlso lstFound.Count > 0 Then objEntity = lstFound(0)
                    End If

                Else

                    ' Without a COMPANYID field, GetCompanybyCriteria matches on the parallel
                    ' field and value lists. Nothing from it also leads to a new company.
                    objEntity = GetCompanybyCriteria(objFieldList, CompanyValues)

                End If
                Dim blnAddedNewcompany As Boolean = False

                '=== check if company was NOTHING AND create new company and the contact
                If objEntity Is Nothing Then

                    '=== create a new company
                    objEntity = HostFramework.Companies.CreateCompany
                    ' The flag forces the company fields to be written even when the user chose
                    ' not to update existing companies.
                    blnAddedNewcompany = True
                    If LogFile = True Then Log("company Added")

                End If

                '=== UPDATE IF PARENT IS CHECKED OR NEW COMPANY WAS ADDED

                If intSelectedIndexCompany <> 0 Or blnAddedNewcompany = True Then
                    ' Existing companies are only overwritten when intSelectedIndexCompany is not
                    ' 0.
                    If LogFile = True Then Log("============================company For")

                    '=== For each even Row we update the company data
                    Dim objField As CompanyFieldDescriptor = Nothing
                    For Each rowMappings As DataRow In dtsMappings.Tables(0).Rows

                        ' Only company mapping rows that name a target field are applied; the
                        ' table name comparison ignores case.
                        If rowMappings("Table Name").ToString.ToUpper = "company".ToUpper And Not rowMappings("Table Fields").ToString = String.Empty Then
                            Try
                                '=== Get the Field descriptor ===
                                objField = Nothing
                                ' The target field is resolved from the mapped name. Nothing sends
                                ' the row to the TrackError branch, which reports without raising
                                ' intErrors.
                                objField = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(rowMappings("Table Fields").ToString, HostFramework)

                                If Not objField Is Nothing Then
                                    '=== Setting Logic
                                    If Not objField.IsReadOnly = True And Not rowData.Item(rowMappings("Excel Fields")).ToString = "" Then
                                        Select Case objField.ACTFieldType


                                            Case Database.FieldDataType.Decimal

                                                ' Convert.ToDecimal and Convert.ToInt32 throw on
                                                ' text that is not a number. The inner Catch only
                                                ' writes to the log, so the field keeps its value
                                                ' and the row goes on without counting an error.
                                                objField.SetValue(objEntity, Convert.ToDecimal(rowData(rowMappings("Excel Fields"))))

                                            Case Database.FieldDataType.Integer

                                                objField.SetValue(objEntity, Convert.ToInt32(rowData(rowMappings("Excel Fields"))))


                                            Case Database.FieldDataType.YesNo

                                                ' Accepts TRUE, YES and 1 as true and FALSE, NO and
                                                ' 0 as false, with letters compared without case.
                                                ' The text is not trimmed here, so " yes" or "Y"
                                                ' leaves the field unchanged. The sub-entity YesNo
                                                ' case below also accepts T, Y, F and N.
                                                If rowData(rowMappings("Excel Fields")).ToString.ToUpper = "TRUE" Then
                                                    objField.SetValue(objEntity, True)

                                                ElseIf rowData(rowMappings("Excel Fields")).ToString.ToUpper = "YES" Then
                                                    objField.SetValue(objEntity, True)

                                                ElseIf rowData(rowMappings("Excel Fields")).ToString.ToUpper = "1" Then
                                                    objField.SetValue(objEntity, True)

                                                ElseIf rowData(rowMappings("Excel Fields")).ToString.ToUpper = "FALSE" Then
                                                    objField.SetValue(objEntity, False)

                                                ElseIf rowData(rowMappings("Excel Fields")).ToString.ToUpper = "NO" Then
                                                    objField.SetValue(objEntity, False)

                                                ElseIf rowData(rowMappings("Excel Fields")).ToString.ToUpper = "0" Then
                                                    objField.SetValue(objEntity, False)
                                                Else

                                                    '=== No value entry of blank will set FALSE
                                                End If

                                            Case Else

                                                ' Every other field type, dates included, is given
                                                ' the cell's text as a string.
                                                objField.SetValue(objEntity, rowData.Item(rowMappings("Excel Fields")).ToString)

                                        End Select

                                        If LogFile = True Then Log("Addcompany field: " & objField.ToString & " value: " & rowData.Item(rowMappings("Excel Fields")).ToString)

                                    ElseIf objField.Alias = "COMPANY" And rowData.Item(rowMappings("Excel Fields")).ToString = "" Then

                                        ' Reached when the COMPANY field's cell is blank, so a
                                        ' company, whether new or being updated, gets this
                                        ' placeholder name instead of an empty one.
                                        objField.SetValue(objEntity, "Imported no company name")
                                    End If

                                Else

                                    '=== Error, entity field not found
                                    '=== add error to our log
                                    TrackError(intErrors.ToString & ". Field  descriptor is empty: " & rowMappings("Table Fields").ToString, False)

                                End If

                            Catch ex As Exception

                                ' Per-field exceptions are written only to the log file when
                                ' LogFile is on; they are not passed to TrackError or counted in
                                ' intErrors.
                                If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
                                If LogFile = True Then Log(ex.Message)
                                If LogFile = True Then Log(ex.StackTrace)
                                If LogFile = True Then Log("-----------------------------------------------------------------------")

                            End Try
                        End If

                    Next
                    If LogFile = True Then Log("============================company For End")
                    ' The company is saved once after all mapped fields, whether or not some of
                    ' them failed, and before any sub-entity is linked to it. A failure here ends
                    ' the import through the outer Catch.
                    objEntity.Update()
                    If LogFile = True Then Log("company Updated")
                End If


                If LogFile = True Then Log("============================ImportRow For")

                Dim objSubEntity As CustomSubEntityGallanex = Nothing
                ' The sub-entity key field is named after the table plus "ID". Its value comes
                ' from companyFields at the same position and must parse as a GUID, or the outer
                ' Catch ends the import. An empty value creates a new entity.
                If lstSubEntityFields.Contains(gStrTableName & "ID") Then
                    If companyFields(lstSubEntityFields.IndexOf(gStrTableName & "ID")).ToString.Trim <> "" Then
                        Dim guidSub As New Guid(companyFields(lstSubEntityFields.IndexOf(gStrTableName & "ID")).ToString)

                        ' A GUID that matches no entity leaves objSubEntity Nothing, so a new
                        ' entity is created below rather than an error being reported.
                        objSubEntity = CustomSubEntity.GetCustomSubEntityByGuid(guidSub, objEntityManager)
                    End If
                Else
                    '=== lets find the entity based on the choices made by the user
                    objSubEntity = GetEntitybyCriteria(lstSubEntityFields, companyFields, objEntityManager)
                End If


                ' blnAddedNewEntity forces the sub-entity's fields to be written further down even
                ' when intSelectedIndexChild is 0.
                Dim blnAddedNewEntity As Boolean = False
                '=== check if entity was found. Add new or none the less
                If objSubEntity Is Nothing Then

                    '=== Create new entity
                    objSubEntity = bsoEntity.AddNew()
                    blnAddedNewEntity = True
                    If LogFile = True Then Log("Entity Added")

                    '=== add the parent company to our new entity

                    objSubEntity.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(objEntity))


                Else

                    '=== Found entity, Check if the user wants this subentity assigned to multiple entities
                    '=== Load the new company list (DFGC)
                    If CustomTableKey = True And cbxAttachMultipleEntitiesToCustomTable.Checked = True Then
                        ' With both CustomTableKey and the checkbox set, the found sub-entity
                        ' keeps its existing companies, gains this row's company and is saved
                        ' here. Otherwise its links are replaced by this row's company alone. That
                        ' change is saved only by the Update call in the field step, which runs
                        ' only when intSelectedIndexChild is not 0.
                        Try


                            '=== Get the current list of companies assigned
                            Dim lstCompanies As CompanyList = objSubEntity.GetCompanies(Nothing)


                            If Not lstCompanies Is Nothing Then

                                '=== we then populate an array of guids for this list
                                Dim arayList(lstCompanies.Count) As Guid
                                ' Copies the IDs of the companies already linked, in list order.
                                For intIndex As Integer = 0 To lstCompanies.Count - 1

                                    arayList(intIndex) = lstCompanies(intIndex).ID

                                Next

                                ' The array was declared with upper bound lstCompanies.Count,
                                ' which in VB gives Count + 1 slots, leaving the last slot for the
                                ' current company. Two linked companies A and B give {A, B,
                                ' current}. The current company is appended even if it is already
                                ' linked.
                                arayList(lstCompanies.Count) = objEntity.ID

                                ' The combined ID array is turned back into a company list, which
                                ' replaces the entity's links.
                                objSubEntity.SetCompanies(Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, arayList))

                                objSubEntity.Update()
                            Else

                                ' When GetCompanies returns Nothing, the entity is linked to this
                                ' row's company alone.
                                objSubEntity.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(objEntity))

                                objSubEntity.Update()

                            End If

                        Catch ex As Exception
                            Dim c = ""
                            ' A failure while re-linking is counted and reported with the
                            ' company's ID, and the row continues with the field step.
                            intErrors = intErrors + 1
                            TrackError(intErrors.ToString & ". Error: companies not attached: " & ex.Message & "Company: " & objEntity.ID.ToString, False)


                        End Try
                    Else
                        ' Without the multi-link option, a found sub-entity ends up attached only
                        ' to this row's company.
                        objSubEntity.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(objEntity))
                    End If

                End If


                ' Fields of an existing sub-entity are only overwritten when intSelectedIndexChild
                ' is not 0; new entities always get them.
                If intSelectedIndexChild <> 0 Or blnAddedNewEntity = True Then

                    '=== now lets populate the subclass
                    '=== for each udescriptor file on this table

                    For Each rowMappings As DataRow In dtsMappings.Tables(0).Rows

                        ' Uses every mapping row for a table other than company that names a
                        ' target field in column 2, whether or not it is flagged for matching.
                        If rowMappings(1).ToString.ToUpper <> "company".ToUpper And rowMappings(2).ToString <> "" Then

                            '=== NOW WE IMPORT THE ROWS FOR THE SUB entity DATA
                            Dim strFieldName As String = Nothing
                            Dim strImportField As String = Nothing
                            strFieldName = rowMappings(2).ToString
                            strImportField = rowMappings(0).ToString
                            If LogFile = True Then Log("strFieldName: " & strFieldName & "  strImportField: " & strImportField)
                            If LogFile = True Then Log("============================ImportColumn For")
                            ' Searches the import columns for one whose Caption equals the mapped
                            ' name exactly. A mapping naming a column that is not there is skipped
                            ' without a message.
                            For cc As Integer = 0 To dtsData.Tables(0).Columns.Count - 1


                                If dtsData.Tables(0).Columns.Item(cc).Caption.ToString = strImportField Then


                                    ' The field's type comes from this descriptor, but every value
                                    ' below is written through GetFieldDescriptorByAlias, so
                                    ' strFieldName has to resolve under both lookups.
                                    Dim objFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strFieldName, objEntityManager)

                                    ' The mapping name "Record Manager" is handled before the type
                                    ' switch, and the cell is treated as a user name. A name that
                                    ' HostFramework.Users does not know leaves the record manager
                                    ' unchanged and is reported without raising intErrors.
                                    If strFieldName = "Record Manager" Then
                                        Dim strImportValue As String = Nothing
                                        strImportValue = rowData(cc).ToString

                                        If Not HostFramework.Users.GetUser(strImportValue) Is Nothing Then

                                            objSubEntity.SetRecordManager(HostFramework.Users.GetUser(strImportValue))

                                        Else

                                            TrackError("Record manager not changed to: value: " & strImportValue, False)

                                        End If

                                    ElseIf Not objFieldDescriptor Is Nothing Then

                                        ' A field whose Act type has no Case here, or whose
                                        ' descriptor is Nothing, is skipped without any message.
                                        Select Case objFieldDescriptor.ACTFieldType

                                            Case _
                                                Database.FieldDataType.Text, _
                                                Database.FieldDataType.Memo, _
                                                Database.FieldDataType.Email, _
                                                Database.FieldDataType.FilePath, _
                                                Database.FieldDataType.Hyperlink, _
                                                Database.FieldDataType.Phone, _
                                                Database.FieldDataType.ZipCode
                                                Try

                                                    ' A DBNull cell clears the field to an empty string,
                                                    ' while a cell that is blank or only spaces leaves
                                                    ' the current value in place.
                                                    If Not IsDBNull(rowData(cc)) = True Then

                                                        Dim strImportValue As String = Nothing
                                                        strImportValue = rowData(cc).ToString

                                                        If Not strImportValue.Trim = Nothing And Not strImportValue.Trim = "" Then

                                                            CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                            If LogFile = True Then Log("Char: " & strImportValue)

                                                        End If

                                                    Else

                                                        CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, "")

                                                    End If
                                                Catch ex As Exception
                                                    intErrors = intErrors + 1
                                                    TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: " & ex.Message & "Company: " & objEntity.ID.ToString, False)
                                                End Try

                                            Case Database.FieldDataType.Integer

                                                Try

                                                    '=== make sure value excist
                                                    If Not IsDBNull(rowData(cc)) = True Then

                                                        ' Declared Integer, so Nothing here means 0, and the
                                                        ' Int64 result is narrowed to Integer on assignment.
                                                        Dim strImportValue As Integer = Nothing
                                                        ' The cell's runtime type picks the branch. A Double
                                                        ' cell is written in both arms of the inner If, so 0
                                                        ' is stored too. A String or other cell is written
                                                        ' only when the converted result is not 0.
                                                        If TypeOf rowData(cc) Is Double Then
                                                            strImportValue = Convert.ToInt64(Utilities.Strings.StripNonNumeric(CStr(rowData(cc))))
                                                            If strImportValue = 0 Then

                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                            Else
                                                                If Not strImportValue = Nothing Then

                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                    If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                                End If
                                                            End If

                                                        ElseIf TypeOf rowData(cc) Is String Then

                                                            ' The late-bound Trim only runs for String cells,
                                                            ' and a blank string is skipped before conversion.
                                                            If Not rowData(cc).Trim = "" Then
                                                                strImportValue = Convert.ToInt64(Utilities.Strings.StripNonNumeric(CStr(rowData(cc))))
                                                                If Not strImportValue = Nothing Then

                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                    If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                                End If

                                                            End If

                                                        Else

                                                            ' Any other cell type, such as an Integer column, is
                                                            ' compared with 0 first, so a zero value is not
                                                            ' written.
                                                            If Not rowData(cc) = 0 Then
                                                                strImportValue = Convert.ToInt64(Utilities.Strings.StripNonNumeric(CStr(rowData(cc))))
                                                                If Not strImportValue = Nothing Then

                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                    If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                                End If

                                                            End If

                                                        End If

                                                    End If
                                                Catch ex As Exception
                                                    intErrors = intErrors + 1
                                                    TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: " & ex.Message & "Company: " & objEntity.ID.ToString, False)
                                                End Try

                                            Case Database.FieldDataType.Decimal, Database.FieldDataType.Currency

                                                Try

                                                    If Not IsDBNull(rowData(cc)) = True Then

                                                        ' Decimal and Currency follow the Integer pattern:
                                                        ' Nothing means 0, a Double cell is always written,
                                                        ' and other cells are written only when the result
                                                        ' is not 0.
                                                        Dim strImportValue As Decimal = Nothing
                                                        If TypeOf rowData(cc) Is Double Then
                                                            strImportValue = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(CStr(rowData(cc))))
                                                            If strImportValue = Nothing Then

                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                            Else

                                                                If Not strImportValue = Nothing Then

                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                    If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                                End If
                                                            End If

                                                        ElseIf TypeOf rowData(cc) Is String Then

                                                            If Not rowData(cc).Trim = "" Then
                                                                strImportValue = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(CStr(rowData(cc))))
                                                                If Not strImportValue = Nothing Then

                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                    If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                                End If

                                                            End If

                                                        Else

                                                            If Not rowData(cc) = 0 Then
                                                                strImportValue = Convert.ToDecimal(Utilities.Strings.StripNonNumeric(CStr(rowData(cc))))

                                                                If Not strImportValue = Nothing Then

                                                                    CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                    If LogFile = True Then Log("Number: " & strImportValue.ToString)

                                                                End If

                                                            End If

                                                        End If

                                                    End If
                                                Catch ex As Exception
                                                    intErrors = intErrors + 1
                                                    TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: " & ex.Message & "Company: " & objEntity.ID.ToString, False)
                                                End Try

                                            Case Database.FieldDataType.Date, Database.FieldDataType.AnnualEvent

                                                Try

                                                    If Not IsDBNull(rowData(cc)) = True Then


                                                        ' IsDate screens the cell before CDate, so text that
                                                        ' is not a date is reported instead of thrown. That
                                                        ' report reuses the current count without raising
                                                        ' it.
                                                        If IsDate(rowData(cc)) = True Then

                                                            Dim strImportValue As Date = Nothing
                                                            strImportValue = CDate(rowData(cc))
                                                            ' Nothing for a Date is midnight on 1/1/0001, so a
                                                            ' cell holding exactly that value is not written.
                                                            If Not strImportValue = Nothing And IsDate(strImportValue) Then

                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                If LogFile = True Then Log("AnnualEvent/Date: " & strImportValue.ToString)

                                                            End If

                                                        Else
                                                            TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: Input string is not a date " & "Company: " & objEntity.ID.ToString, False)
                                                        End If

                                                    End If
                                                Catch ex As Exception
                                                    intErrors = intErrors + 1
                                                    TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: " & ex.Message & "Company: " & objEntity.ID.ToString, False)
                                                End Try

                                            ' DateTime follows the same steps as Date and
                                            ' AnnualEvent and stores the full date and time.
                                            Case Database.FieldDataType.DateTime

                                                Try

                                                    If Not IsDBNull(rowData(cc)) = True Then

                                                        If IsDate(rowData(cc)) = True Then

                                                            Dim strImportValue As Date = Nothing
                                                            strImportValue = CDate(rowData(cc))
                                                            If Not strImportValue = Nothing And IsDate(strImportValue) Then

                                                                CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue)
                                                                If LogFile = True Then Log("DateTime: " & strImportValue.ToString)

                                                            End If

                                                        Else
                                                            TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: Input string is not a date " & "Company: " & objEntity.ID.ToString, False)
                                                        End If

                                                    End If
                                                Catch ex As Exception
                                                    intErrors = intErrors + 1
                                                    TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: " & ex.Message & "Company: " & objEntity.ID.ToString, False)
                                                End Try

                                            Case Database.FieldDataType.Time

                                                Try

                                                    ' Unlike the date cases, there is no IsDate check:
                                                    ' text that is not a time makes CDate throw, which
                                                    ' the Catch counts as an error.
                                                    If Not IsDBNull(rowData(cc)) = True Then

                                                        Dim strImportValue As Date = Nothing
                                                        strImportValue = CDate(rowData(cc))
                                                        ' Only the time of day is stored. "14:30" becomes
                                                        ' 1/1/0001 14:30 and stores 14:30:00, while "00:00"
                                                        ' equals Nothing and is not written.
                                                        If Not strImportValue = Nothing And IsDate(strImportValue) Then

                                                            CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, strImportValue.TimeOfDay)
                                                            If LogFile = True Then Log("Time: " & strImportValue.ToString)

                                                        End If

                                                    End If

                                                Catch ex As Exception

                                                    intErrors = intErrors + 1
                                                    TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: " & ex.Message & "Company: " & objEntity.ID.ToString, False)

                                                End Try

                                            Case Database.FieldDataType.YesNo

                                                Try

                                                    If Not IsDBNull(rowData(cc)) = True Then

                                                        Dim strImportValue As String = Nothing
                                                        Dim blnImportValue As Boolean = False
                                                        strImportValue = Trim(rowData(cc).ToString)
                                                        ' The text is trimmed first and letters compare
                                                        ' without case. Anything outside the listed tokens,
                                                        ' such as "ok" or "2", leaves the field unchanged.
                                                        If strImportValue.ToUpper = "T" Or strImportValue.ToUpper = "TRUE" Or strImportValue.ToUpper = "Y" Or strImportValue.ToUpper = "YES" Or strImportValue = "1" Then
                                                            blnImportValue = True

                                                            CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, blnImportValue)
                                                            If LogFile = True Then Log("YesNo: " & blnImportValue.ToString)

                                                        ElseIf strImportValue.ToUpper = "F" Or strImportValue.ToUpper = "FALSE" Or strImportValue.ToUpper = "N" Or strImportValue.ToUpper = "NO" Or strImportValue = "0" Then
                                                            blnImportValue = False

                                                            CustomSubEntity.GetFieldDescriptorByAlias(strFieldName, objEntityManager).SetValue(objSubEntity, blnImportValue)
                                                            If LogFile = True Then Log("YesNo: " & blnImportValue.ToString)

                                                        End If

                                                    End If
                                                Catch ex As Exception
                                                    intErrors = intErrors + 1
                                                    TrackError(intErrors.ToString & ". Error: field not added: " & strFieldName & " value: " & rowData(cc).ToString & " reason: " & ex.Message & "Company: " & objEntity.ID.ToString, False)
                                                End Try

                                        End Select

                                    End If
                                    ' Only the first column whose caption matches is used, even
                                    ' when its descriptor was Nothing.
                                    Exit For
                                End If
                            Next
                            If LogFile = True Then Log("============================ImportColumn For End")
                        End If

                    Next
                    If LogFile = True Then Log("============================ImportRow For End")
                    Try
                        ' The sub-entity is saved once after all mapped fields. A failure here is
                        ' reported but not counted, and the loop moves on to the next row.
                        objSubEntity.Update()

                    Catch ex As Exception

                        TrackError(intErrors.ToString & ". Error: " & ex.Message, False)

                    End Try
                End If

                ' k marks the end of the row, closing the interval started at g.
                k = Now()
                swRow = (k).Subtract(g)

            Next

            ' Reached after the last row, or after an Exit For on cancel.
            If LogFile = True Then Log("============================company For End")
            ' Also reached after a cancel, since Exit For lands just above. intErrors counts
            ' sub-entity field conversion failures and failed links. The outer Catch adds one
            ' and stores it when it ends the import.
            gIntErrors = intErrors

        Catch ex As Exception

            ' Any exception outside the inner Try blocks, such as a malformed GUID, a missing
            ' import column or a failed company save, ends the whole import here. Rows already
            ' processed keep their changes.
            intErrors = intErrors + 1
            TrackError(intErrors.ToString & ". Error: " & ex.Message, False)
            gIntErrors = intErrors

            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")

        End Try

    End Sub

#End Region

End Class
