' Static helpers connect the Act! company framework to this toolkit's forms, grids and data
' tables. They open company edit, duplicate and picker dialogs; pass a company list into
' application state; and collect the contacts or opportunities of a company list, or their
' complement. They export a company's fields into DataRows or text and build grid columns from the
' field descriptors. Most entry points take the host framework or application as a parameter, so
' the class keeps no state of its own. Field-name resolution in GetCompanyFieldDescriptorByANY
' supports both GetTableValue and GetCompanyByName.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework.MutableEntities.MutableEntity
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Lookups

Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Imports System.Resources
Imports System.ComponentModel

Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.IO
''' <summary>
''' CompaniesFunctions
''' </summary>
Public Class Companies
    ''' <summary>
    ''' CompanyDuplicate
    ''' </summary>
    ''' <remarks>Duplicate the Company</remarks>
    Public Shared Function CompanyDuplicate(ByVal HostApplication As Object, _
                                           ByVal HostFramework As ActFramework, _
                                           ByVal sourceContact As Act.Framework.Companies.Company) As Act.Framework.Companies.Company
        ' HostApplication is typed as Object, so this call is late-bound and resolved at run time
        ' against whatever object the caller passes in.
        Return HostApplication.UICompanyManager.DuplicateCompany(sourceContact)
    End Function
    ''' <summary>
    ''' CompanyNew
    ''' </summary>
    ''' <remarks>Create a New Company</remarks>
    Public Shared Function CompanyNew(ByVal HostApplication As Object, _
                                            ByVal HostFramework As ActFramework) As Act.Framework.Companies.CompanyList
        ' Passing Nothing for both the list and the current company opens the shared edit dialog
        ' with no record loaded, which is how a new company is created.
        Return Companies.CompanyEdit(HostApplication, HostFramework, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' CompanyEdit
    ''' </summary>
    ''' <remarks>Edit a Company</remarks>
    Public Shared Function CompanyEdit(ByVal HostApplication As Object, _
                                             ByVal HostFramework As ActFramework, _
                                             ByVal companyList As Act.Framework.Companies.CompanyList, _
                                             ByVal currentCompany As Act.Framework.Companies.Company) As Act.Framework.Companies.CompanyList
        Dim clsPreferences_Impact As Preferences_Impact = Nothing
        Dim clsPreferences_View As Preferences_View
        Dim sPrefPath As String
        Dim sWorkgroupPath As String
        ' The preference folder is the toolkit's subfolder under the support folder, with a
        ' trailing backslash so the preference classes can append file names directly.
        sPrefPath = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
        sWorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        ' The impact preferences must be built first, because their SharedPreferences value
        ' decides whether the view preferences below are read as shared or per-user.
        clsPreferences_Impact = New Preferences_Impact(sPrefPath, sWorkgroupPath, HostFramework.CurrentDatabase)
        ' SharedPreferences is compared with the exact text TRUE, so any other spelling or case
        ' counts as not shared.
        clsPreferences_View = New Preferences_View(sPrefPath, _
                                              sWorkgroupPath, _
                                              HostFramework.CurrentDatabase, _
                                              "Company_New", _
                                              IIf(clsPreferences_Impact.SharedPreferences = "TRUE", True, False), String.Empty)
        Dim LayoutGridEx As Janus.Windows.GridEX.GridEX = New Janus.Windows.GridEX.GridEX
        Try
            Dim frm As frmActEntityEditGallanex
            ' The generic entity editor is opened in company mode by passing the company table
            ' name, and it is seeded with the caller's list.
            frm = New frmActEntityEditGallanex(HostApplication, _
                                             HostFramework, _
                                             ACTData.ACTTableName.TBL_COMPANY, _
                                             companyList)
            If Not frm Is Nothing Then
                frm.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                frm.AutoScroll = True
                frm.ControlBox = True
            End If
            If Not frm Is Nothing Then
                frm.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                frm.AutoScroll = True
                frm.ControlBox = True
            End If
            frm.MinimizeBox = False
            frm.ShowInTaskbar = False
            ' ShowEntityDialog is called before the list is read, so the CompanyList returned
            ' below reflects whatever the user did in the dialog.
            frm.ShowEntityDialog(currentCompany)

            Return frm.CompanyList

        Catch ex As Exception
            ' Any failure while building or showing the form is only logged, and the caller then
            ' receives Nothing instead of an exception.
            LogError.Write(ex, "GetProjectEntityName")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Sets the Companies into application state
    ''' </summary>
    ''' <param name="companyList">Current Company List</param>
    Public Shared Function SetCurrentCompanyList(ByVal HostApplication As Act.UI.ActApplication, _
                                           ByVal companyList As Act.Framework.Companies.CompanyList) As Boolean

        ' This shortest overload supplies a company query that covers all companies, then
        ' delegates to the three-argument overload.
        Return Gallanex.Common.Classes.Companies.SetCurrentCompanyList(HostApplication, _
                                                                    companyList, _
                                                                    New Act.UI.UILookupManager.SimpleCompanyQuery(Nothing, Nothing, Act.UI.UILookupManager.SimpleCompanyQuery.CompanyQueryType.AllCompanies))
    End Function
    ''' <summary>
    ''' Sets the Companies into application state
    ''' </summary>
    ''' <param name="companyList">Current Company List</param>
    Public Shared Function SetCurrentCompanyList(ByVal HostApplication As Act.UI.ActApplication, _
                                           ByVal companyList As Act.Framework.Companies.CompanyList, _
                                           ByVal currentCompanyQuery As Act.UI.UILookupManager.SimpleCompanyQuery) As Boolean

        ' This overload adds False for the final flag and forwards to the full overload.
        Return Gallanex.Common.Classes.Companies.SetCurrentCompanyList(HostApplication, _
                                                                    companyList, _
                                                                    currentCompanyQuery, _
                                                                    False)
    End Function
    ''' <summary>
    ''' Sets the Companies into application state
    ''' </summary>
    ''' <param name="companyList">Current Company List</param>
    Public Shared Function SetCurrentCompanyList(ByVal HostApplication As Act.UI.ActApplication, _
                                           ByVal companyList As Act.Framework.Companies.CompanyList, _
                                           ByVal currentCompanyQuery As Act.UI.UILookupManager.SimpleCompanyQuery, _
                                           ByVal isAllContacts As Boolean) As Boolean
        Try
            ' CallByName invokes SetCurrentCompanyList on ApplicationState by name at run time. It
            ' passes the list, a new all-contacts contact query and False, so a missing method
            ' only surfaces as a run-time exception.
            CallByName(HostApplication.ApplicationState, "SetCurrentCompanyList", CallType.Method, companyList, _
                                                 New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.AllContacts), False)
            ' Success is reported as True; any failure is rethrown instead of returning False.
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gathers the IDs of the contacts, linked contacts and static contacts of every company in the
    ''' list. Without reverse lookup it returns those contacts; with reverse lookup it returns every
    ''' database contact whose ID was not gathered.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, _
                                       ByVal companyList As Act.Framework.Companies.CompanyList, _
                                       ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try
            ' The array starts with one element and is grown by ReDim Preserve for each ID, so
            ' index always equals the number of IDs stored so far.
            Dim ParentCompanyIDs(0) As Guid
            Dim index As Int32 = 0
            ' The list is cast to DataList so it can be enumerated company by company.
            For Each ParentCompany As Act.Framework.Companies.Company In CType(companyList, Act.Shared.Collections.DataList)
                ' GetContacts is called once for the null test and again for the loop, so the
                ' framework is queried twice per company.
                If Not ParentCompany.GetContacts(Nothing) Is Nothing Then
                    For Each Contact As Act.Framework.Contacts.Contact In CType(ParentCompany.GetContacts(Nothing), Act.Shared.Collections.DataList)
                        ' A contact that appears in more than one of the three lists, or under
                        ' several companies, is stored once per appearance, so the ID array may
                        ' contain duplicates.
                        ReDim Preserve ParentCompanyIDs(index)
                        ParentCompanyIDs(index) = Contact.ID
                        index += 1
                    Next
                End If
                If Not ParentCompany.GetLinkedContacts(Nothing) Is Nothing Then
                    For Each Contact As Act.Framework.Contacts.Contact In CType(ParentCompany.GetLinkedContacts(Nothing), Act.Shared.Collections.DataList)
                        ReDim Preserve ParentCompanyIDs(index)
                        ParentCompanyIDs(index) = Contact.ID
                        index += 1
                    Next
                End If
                If Not ParentCompany.GetStaticContacts(Nothing) Is Nothing Then
                    For Each Contact As Act.Framework.Contacts.Contact In CType(ParentCompany.GetStaticContacts(Nothing), Act.Shared.Collections.DataList)
                        ReDim Preserve ParentCompanyIDs(index)
                        ParentCompanyIDs(index) = Contact.ID
                        index += 1
                    Next
                End If
            Next
            ' Direct lookup: the gathered IDs are resolved into a ContactList through the shared
            ' Contacts helper, with no sort criteria.
            If lReverseLookup = False Then
                Return Contacts.GetContactListByIDs(HostFramework, _
                                                    Nothing, _
                                                    ParentCompanyIDs)
            Else

                Dim ContactAll As Act.Framework.Contacts.ContactList
                ' Reverse lookup loads every contact in the database, so its cost grows with
                ' database size, not with the size of the company list.
                ContactAll = HostFramework.Contacts.GetContacts(Nothing)
                ' The array has a slot for every contact, so none that was not collected is
                ' left out; unused slots stay Guid.Empty.
                Dim ContactArray(CInt(CType(ContactAll, Act.Shared.Collections.DataList(Of Act.Shared.Collections.IData)).Count)) As Guid
                ' recidx counts only the contacts kept, so kept IDs are packed at the front of the
                ' array in database enumeration order.
                Dim recidx As Integer = 0
                For Each Contact As Act.Framework.Contacts.Contact In ContactAll
                    Dim found As Boolean = False

                    ' Linear search of the gathered IDs for each database contact, so the work is
                    ' contacts times gathered IDs. For example, if the companies hold A and B and
                    ' the database holds A, B and C, only C is kept.
                    For Each guid In ParentCompanyIDs
                        If guid = Contact.ID Then
                            found = True
                            Exit For
                        End If
                    Next
                    If found = False Then
                        ' The write is wrapped so that an index past the array's end would be
                        ' swallowed and the loop would continue.
                        Try
                            ContactArray(recidx) = Contact.ID
                            recidx = recidx + 1
                        Catch ex As Exception
                            Dim s As String = "SS"
                        End Try
                    End If
                Next
                ' The complement is resolved directly through the framework, which differs from
                ' the helper used by the non-reverse branch.
                Return HostFramework.Contacts.GetContactsByID(Nothing, _
                                                     ContactArray)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Works like GetContacts, but for opportunities, using each company's opportunity and static
    ''' opportunity lists. It returns either the gathered opportunities or, on reverse lookup, every
    ''' opportunity not gathered.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As Act.Framework.ActFramework, _
                                       ByVal companyList As Act.Framework.Companies.CompanyList, _
                                       ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList
        Try
            ' Grown one element at a time with ReDim Preserve, exactly as in GetContacts; an
            ' opportunity present in both lists is stored twice.
            Dim ParentCompanyIDs(0) As Guid
            Dim index As Int32 = 0
            For Each ParentCompany As Act.Framework.Companies.Company In CType(companyList, Act.Shared.Collections.DataList)
                If Not ParentCompany.GetOpportunities(Nothing) Is Nothing Then
                    For Each Opportunity As Act.Framework.Opportunities.Opportunity In CType(ParentCompany.GetOpportunities(Nothing), Act.Shared.Collections.DataList)
                        ReDim Preserve ParentCompanyIDs(index)
                        ParentCompanyIDs(index) = Opportunity.ID
                        index += 1
                    Next
                End If
                If Not ParentCompany.GetStaticOpportunities(Nothing) Is Nothing Then
                    For Each Opportunity As Act.Framework.Opportunities.Opportunity In CType(ParentCompany.GetStaticOpportunities(Nothing), Act.Shared.Collections.DataList)
                        ReDim Preserve ParentCompanyIDs(index)
                        ParentCompanyIDs(index) = Opportunity.ID
                        index += 1
                    Next
                End If
            Next
            If lReverseLookup = False Then
                ' Direct lookup resolves the gathered IDs with the shared Opportunities helper and
                ' no sort order.
                Return Opportunities.GetOpportunityListByIDs(HostFramework, _
                                                             Nothing, _
                                                             ParentCompanyIDs)
            Else

                Dim OpportunityAll As Act.Framework.Opportunities.OpportunityList
                ' Reverse lookup loads every opportunity in the database and compares each one
                ' against the gathered IDs.
                OpportunityAll = HostFramework.Opportunities.GetOpportunities(Nothing)
                ' This is sized like ContactArray in GetContacts.
                Dim OpportunityArray(CInt(CType(OpportunityAll, Act.Shared.Collections.DataList(Of Act.Shared.Collections.IData)).Count)) As Guid
                Dim recidx As Integer = 0
                For Each Opportunity As Act.Framework.Opportunities.Opportunity In OpportunityAll
                    Dim found As Boolean = False

                    ' A linear scan of the gathered IDs; the first match marks the opportunity as
                    ' belonging to the list, and it is skipped.
                    For Each guid In ParentCompanyIDs
                        If guid = Opportunity.ID Then
                            found = True
                            Exit For
                        End If
                    Next
                    If found = False Then
                        Try
                            OpportunityArray(recidx) = Opportunity.ID
                            recidx = recidx + 1
                        Catch ex As Exception

                            Dim s As String = "SS"
                        End Try
                    End If
                Next
                ' Unlike GetContacts, both branches here resolve through the same Opportunities
                ' helper.
                Return Opportunities.GetOpportunityListByIDs(HostFramework, _
                                                             Nothing, _
                                                             OpportunityArray)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Gets the schema of company table based on connection string
    ''' </summary>
    ''' <returns>Datatable of company schema</returns>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
        Dim CurrentConnection As OleDbConnection = New OleDbConnection
        Dim CurrentConnectionDataReader As OleDbDataReader = Nothing
        Try
            Dim CurrentConnectionCommand As OleDbCommand = New OleDbCommand
            Dim CurrentConnectionDataTable As DataTable
            CurrentConnection.ConnectionString = CurrentConnectionString
            ' The connection opens before the command is built. An invalid connection string or
            ' unreachable source throws here and is rethrown to the caller.
            CurrentConnection.Open()
            CurrentConnectionCommand.Connection = CurrentConnection
            CurrentConnectionCommand.CommandText = "SELECT * FROM COMPANY"
            ' SchemaOnly asks the provider for column metadata only, so no rows of the table are
            ' fetched.
            CurrentConnectionDataReader = CurrentConnectionCommand.ExecuteReader(CommandBehavior.SchemaOnly)
            ' GetSchemaTable returns one row per result column. The ColumnName, DataType,
            ' IsUnique, AllowDBNull and IsAutoIncrement entries of each row are copied onto new
            ' DataColumns below.
            CurrentConnectionDataTable = CurrentConnectionDataReader.GetSchemaTable()


            Dim dataTableSchema As DataTable = New DataTable("COMPANY")
            Dim arColumns As List(Of DataColumn) = New List(Of DataColumn)
            If CurrentConnectionDataTable IsNot Nothing Then
                For Each row As DataRow In CurrentConnectionDataTable.Rows
                    Dim strColumnname As String = Convert.ToString(row("ColumnName"))
                    Dim c As DataColumn = New DataColumn(strColumnname, CType(row("DataType"), Type))

                    ' The CBool conversions expect these schema entries to hold booleans; a DBNull
                    ' from the provider would make the conversion throw.
                    c.Unique = CBool(row("IsUnique"))
                    c.AllowDBNull = CBool(row("AllowDBNull"))
                    c.AutoIncrement = CBool(row("IsAutoIncrement"))

                    arColumns.Add(c)
                    'Add Column If not already present
                    If dataTableSchema.Columns(strColumnname) Is Nothing Then
                        dataTableSchema.Columns.Add(c)
                    End If
                Next
            End If
            ' The reader and connection are closed here, and again in Finally; closing an already
            ' closed OleDb reader or connection is allowed, so the second close is harmless.
            CurrentConnectionDataReader.Close()
            CurrentConnection.Close()
            Return dataTableSchema
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block releases the reader and connection even when reading the schema
            ' throws.
            If CurrentConnectionDataReader IsNot Nothing Then CurrentConnectionDataReader.Close()
            CurrentConnection.Close()
        End Try

    End Function


    ''' <summary>
    ''' Populates/fills the datarow based on the ACT Company
    ''' </summary>
    Public Shared Sub PopulateCompanyDataRow(ByVal HostFramework As Act.Framework.ActFramework, _
                                          ByVal Company As Act.Framework.Companies.Company, _
                                          ByRef cRow As DataRow, _
                                          ByVal TablePrefix As String, _
                                          ByVal RTFBox As System.Windows.Forms.RichTextBox)
        Try
            ' A null company raises an exception that the outer handler only logs, so the caller
            ' gets an unchanged row instead of an error.
            If Company Is Nothing Then Throw New System.Exception("PopulateCompanyDataRow - Company can not be empty")
            Dim cFields As ACT.Framework.ComponentModel.DBFieldDescriptor()
            cFields = HostFramework.Companies.GetFieldDescriptors
            ' Each field has its own Try, so one failing field is logged and the remaining fields
            ' are still copied.
            For Each cFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor In cFields
                Try
                    If Not cFieldDescriptor.GetValue(Company) Is Nothing Then
                        Select Case cFieldDescriptor.ACTFieldType
                            ' Memo fields hold RTF; they are converted to plain text through the
                            ' caller's RichTextBox before being stored.
                            Case FieldDataType.Memo
                                'Convert the RTF to plain text
                                cRow(TablePrefix & cFieldDescriptor.ColumnName) = _
                                    RTF.ConvertRTFtoTXT(CStr(cFieldDescriptor.GetValue(Company)), RTFBox)
                            Case FieldDataType.Picture
                                ' GetValue is late-bound here, so Save is resolved on the returned
                                ' image at run time. The picture is encoded as BMP and stored as a
                                ' byte array.
                                Using ms As New MemoryStream
                                    cFieldDescriptor.GetValue(Company).Save(ms, ImageFormat.Bmp)
                                    cRow(TablePrefix & cFieldDescriptor.ColumnName) = ms.ToArray
                                End Using
                            Case Else
                                ' Only this branch checks that the target column exists; in the
                                ' Memo and Picture branches a missing column throws and is logged
                                ' by the per-field handler.
                                If Not cRow.Table.Columns(TablePrefix & cFieldDescriptor.ColumnName) Is Nothing Then
                                    cRow(TablePrefix & cFieldDescriptor.ColumnName) = cFieldDescriptor.GetValue(Company)
                                End If
                        End Select
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "PopulateCompanyDataRow:cField")
                End Try
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateCompanyDataRow")
        End Try
    End Sub


    ''' <summary>
    ''' Shows the company picker and returns the selected companies
    ''' </summary>
    Public Shared Function GetCompaniesfromPicker(ByVal HostFramework As Act.Framework.ActFramework, _
                                                    ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                                    ByVal sEntityType As String) As Act.Framework.Companies.CompanyList
        Try
            ' The Using block disposes the picker form on every path, including the early return
            ' of the selection.
            Using frmSelectGroupCompany As frmSelectGroupCompany = New frmSelectGroupCompany(HostFramework, sEntityType)
                frmSelectGroupCompany.SelectedCompanies = cCompanyList
                frmSelectGroupCompany.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                If frmSelectGroupCompany.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Return frmSelectGroupCompany.SelectedCompanies
                End If
            End Using
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Get CompanyFieldDescriptor by Name, Alias, Displayname, ColumnName
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByANY(ByVal sFieldName As String, _
                                                     ByVal HostFramework As ActFramework) As CompanyFieldDescriptor
        Try
            ' In Visual Basic, Nothing compares equal to an empty string, so both a null and an
            ' empty name return Nothing here.
            If sFieldName = String.Empty Then Return Nothing
            Dim cFieldDescriptor As CompanyFieldDescriptor = Nothing
            ' Drops everything up to the first space when the name starts with COMPANY and a
            ' space, in any case. For example, Company City becomes City.
            If sFieldName.ToUpper.StartsWith("COMPANY ") = True Then
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If
            If sFieldName.ToUpper.StartsWith("TBL_COMPANY.") = True Then
                ' TBL_COMPANY. is 12 characters, so Substring(12) keeps the part after the dot.
                ' For example, TBL_COMPANY.CITY becomes CITY.
                sFieldName = sFieldName.Substring(13 - 1)
            End If
            Try
                ' These captions are mapped straight to their user-name and date columns, because
                ' their display text is matched directly and not looked up.
                Select Case sFieldName.ToUpper
                    Case "Record Creator".ToUpper
                        cFieldDescriptor = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.CREATEUSERNAME", FieldNameType.ColumnName)
                    Case "Last Edited By".ToUpper
                        cFieldDescriptor = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.EDITUSERNAME", FieldNameType.ColumnName)
                    Case "Record Manager".ToUpper
                        cFieldDescriptor = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.MANAGERUSERNAME", FieldNameType.ColumnName)
                    Case "Create Date".ToUpper
                        cFieldDescriptor = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.CREATEDATE", FieldNameType.ColumnName)
                    Case "Edit Date".ToUpper
                        cFieldDescriptor = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.EDITDATE", FieldNameType.ColumnName)
                    Case Else
                        'not found just continue
                End Select
                ' If no fixed caption matched, display name is tried first, so a display name wins
                ' over an alias with the same text.
                If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, sFieldName)
                ' GoTo Found skips the remaining lookups as soon as any strategy succeeds.
                If Not cFieldDescriptor Is Nothing Then GoTo Found

            Catch ex As Exception
                ' Exceptions from the first stage are swallowed so the alias and later lookups
                ' still run.
                Dim ss As String = ""
            End Try

            ' Each helper scans all descriptors case-insensitively and returns the first match;
            ' the first non-null result ends the search.
            cFieldDescriptor = GetCompanyFieldDescriptorByAlias(HostFramework, sFieldName)
            If Not cFieldDescriptor Is Nothing Then GoTo Found
            cFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, sFieldName)
            If Not cFieldDescriptor Is Nothing Then GoTo Found
            cFieldDescriptor = GetCompanyFieldDescriptorByColumnName(HostFramework, sFieldName)
            If Not cFieldDescriptor Is Nothing Then GoTo Found
            cFieldDescriptor = GetCompanyFieldDescriptorByDataMember(HostFramework, sFieldName)
            If Not cFieldDescriptor Is Nothing Then GoTo Found

            Try
                ' For a qualified name such as X.CITY, the text after the first dot is matched as
                ' a column name.
                If sFieldName.IndexOf(".") <> -1 Then
                    Dim sFirstPart As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                    Dim sSecondPart As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                    If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetCompanyFieldDescriptorByColumnName(HostFramework, sSecondPart)
                End If
                ' This prefix test is case-sensitive, unlike the one above. It strips the eight
                ' characters of COMPANY and a space, then tries column name, data member and
                ' display name in turn.
                If cFieldDescriptor Is Nothing Then If sFieldName.StartsWith("COMPANY ") = True Then cFieldDescriptor = GetCompanyFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                If cFieldDescriptor Is Nothing Then If sFieldName.StartsWith("COMPANY ") = True Then cFieldDescriptor = GetCompanyFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                If cFieldDescriptor Is Nothing Then If sFieldName.StartsWith("COMPANY ") = True Then cFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
            Catch ex As Exception
                'skip
            End Try
' Every successful lookup jumps here, and so does falling through all strategies, in which case
' Nothing is returned.
Found:
            If cFieldDescriptor Is Nothing Then
                Return Nothing
            Else
                Return cFieldDescriptor
            End If
        Catch
            ' A bare Throw rethrows the original exception unchanged, stack trace included.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Get CompanyFieldDescriptor by ColumnName
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, _
                                                        ByVal sColumnName As String) As CompanyFieldDescriptor
        ' The descriptors are held as Object, so the For Each below enumerates them late-bound and
        ' casts each item to CompanyFieldDescriptor.
        Dim cFieldDescriptor As CompanyFieldDescriptor

        Dim cFieldDescriptors As Object
        cFieldDescriptors = HostFramework.Companies.GetFieldDescriptors
        For Each cFieldDescriptor In cFieldDescriptors
            ' Both sides are upper-cased, so the match ignores case; the first equal column name
            ' wins.
            If sColumnName.ToUpper = cFieldDescriptor.ColumnName.ToUpper Then
                Return cFieldDescriptor
            End If
        Next cFieldDescriptor
        Return Nothing
    End Function
    ''' <summary>
    ''' Gets the Companies FieldDescriptor By Alias
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByAlias(ByVal HostFramework As ActFramework, _
                                                        ByVal sAlias As String) As CompanyFieldDescriptor
        Dim cFieldDescriptor As CompanyFieldDescriptor
        Dim cFieldDescriptors As Object
        cFieldDescriptors = HostFramework.Companies.GetFieldDescriptors
        For Each cFieldDescriptor In cFieldDescriptors
            ' Fields without an alias are skipped, so a null Alias is never upper-cased.
            If Not cFieldDescriptor.Alias Is Nothing Then
                If sAlias.ToUpper = cFieldDescriptor.Alias.ToUpper Then
                    Return cFieldDescriptor
                End If
            End If

        Next cFieldDescriptor
        Return Nothing
    End Function
    ''' <summary>
    ''' Get Companies FieldDescriptor ByDisplayName
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, _
                                                        ByVal sDisplayName As String) As CompanyFieldDescriptor
        Dim cFieldDescriptor As CompanyFieldDescriptor
        Dim cFieldDescriptors As Object
        cFieldDescriptors = HostFramework.Companies.GetFieldDescriptors
        For Each cFieldDescriptor In cFieldDescriptors
            ' Fields without a display name are skipped before the case-insensitive comparison.
            If Not cFieldDescriptor.DisplayName Is Nothing Then
                If sDisplayName.ToUpper = cFieldDescriptor.DisplayName.ToUpper Then
                    Return cFieldDescriptor
                End If
            End If
        Next cFieldDescriptor
        Return Nothing
    End Function
    ''' <summary>
    ''' Gets Companies Fieldescriptor By Datamember Name
    ''' </summary>
    Public Shared Function GetCompanyFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, _
                                                        ByVal sDatamember As String) As CompanyFieldDescriptor
        Dim cFieldDescriptor As CompanyFieldDescriptor
        Dim cFieldDescriptors As Object
        cFieldDescriptors = HostFramework.Companies.GetFieldDescriptors
        For Each cFieldDescriptor In cFieldDescriptors
            ' Matches against the descriptor's Name property, the data member name, ignoring case.
            If sDatamember.ToUpper = cFieldDescriptor.Name.ToUpper Then
                Return cFieldDescriptor
            End If
        Next cFieldDescriptor
        Return Nothing
    End Function
    ''' <summary>
    ''' Get CompanyList By IDs
    ''' </summary>
    ''' <returns>CompanyList</returns>
    Public Shared Function GetCompanyListByIDs(ByVal HostFramework As ActFramework,
                                               ByVal SortCriteria() As Act.Shared.Collections.SortCriteria,
                                               ByVal CompanyKeys() As Guid) As Act.Framework.Companies.CompanyList
        ' Passes the sort criteria and keys straight to the framework, which may take Nothing for
        ' the sort criteria.
        Return HostFramework.Companies.GetCompaniesByID(SortCriteria, CompanyKeys)

    End Function

    ''' <summary>
    ''' Gets the Company based on company name
    ''' </summary>
    Public Shared Function GetCompanyByName(ByVal HostFramework As ActFramework, ByVal companyName As String) As Company
        Try
            ' An empty name returns Nothing at once, without querying the database.
            If companyName = "" Then Return Nothing

            ' The Name field is resolved through GetCompanyFieldDescriptorByANY and turned into a
            ' lookup criteria column.
            Dim companycol As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(GetCompanyFieldDescriptorByANY("Name", HostFramework))

            ' One criterion, Name equal to the given text, is run with LookupCompaniesReplace, so
            ' the lookup result holds only the companies that match.
            Dim affiliatelookup As CompanyLookup = HostFramework.Lookups.LookupCompaniesReplace(New Act.Framework.Lookups.Criteria() {New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And, 1, 1, companycol, OperatorEnum.Equal, companyName)})

            Dim affiliates As CompanyList = affiliatelookup.GetCompanies(Nothing)
            Dim AffiliateCount As Integer = affiliates.Count
            If AffiliateCount = 0 Then Return Nothing
            ' When several companies share the name, the first one in the returned list is used.
            Return affiliates(0)
        Catch ex As Exception
            ' Lookup failures are logged, and the method then falls through to return Nothing.
            LogError.Write(ex, "GetCompanyByName")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Gets the company from guid value.
    ''' </summary>
    ''' <returns>Company</returns>
    Public Shared Function GetCompanyByGuid(ByVal HostFramework As ActFramework,
                                            ByVal Guid As Guid) As Company

        Try
            Dim CompanyList As CompanyList
            ' The single GUID is wrapped in a one-element array so the batch ID lookup can be
            ' reused.
            CompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {Guid})
            If CompanyList.Count > 0 Then Return CompanyList(0) Else Return Nothing
        Catch ex As Exception
            LogError.Write(ex, "GetCompanyByGuid")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' COMPANIES EXTERNAL
    ''' </summary>
    ''' <returns>ArrayList</returns>
    Public Shared Function GetCompanyMergeFields(ByVal HostFramework As ActFramework,
                                                    ByVal lShowColumnNames As Boolean) As ArrayList

        ' Public entry point: it only swaps the argument order to reach the overload that builds
        ' the list.
        Return GetCompanyMergeFields(lShowColumnNames, HostFramework)
    End Function
    ''' <summary>
    ''' COMPANIES INTERNAL
    ''' </summary>
    ''' <returns>ArrayList</returns>
    Public Shared Function GetCompanyMergeFields(ByVal lShowColumnNames As Boolean,
                                                    ByVal ACTFM As ActFramework) As ArrayList
        ' Builds one merge field per company field descriptor, skipping descriptors that have no
        ' display name.
        Dim MergeFieldArray = New ArrayList
        For Each cFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor In ACTFM.Companies.GetFieldDescriptors
            If Not cFieldDescriptor.DisplayName Is Nothing Then

                If lShowColumnNames Then
                    ' With column names shown, the caption is the display name plus table and
                    ' column in brackets. For example, display City, table TBL_COMPANY and column
                    ' CITY give City [TBL_COMPANY.CITY].
                    MergeFieldArray.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(cFieldDescriptor.ColumnName,
                                        cFieldDescriptor.DisplayName & " [" & cFieldDescriptor.TableName & "." & cFieldDescriptor.ColumnName & "]",
                                        cFieldDescriptor.ColumnName,
                                        cFieldDescriptor.DisplayName,
                                        cFieldDescriptor.Alias,
                                        cFieldDescriptor.TableName))
                Else
                    ' Without column names, the caption is the bare display name; all the other
                    ' constructor arguments match the branch above.
                    MergeFieldArray.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(cFieldDescriptor.ColumnName,
                                                        cFieldDescriptor.DisplayName,
                                                        cFieldDescriptor.ColumnName,
                                                        cFieldDescriptor.DisplayName,
                                                        cFieldDescriptor.Alias,
                                                        cFieldDescriptor.TableName))
                End If
            End If
        Next cFieldDescriptor
        Return MergeFieldArray
    End Function
    ''' <summary>
    ''' Gets the value of the Company based on fieldname
    ''' </summary>
    ''' <param name="HostFramework">ActFramework</param>
    ''' <param name="FieldName">Name, Alias, Displayname, ColumnName</param>
    ''' <param name="CurrentCompany">Company to look at</param>
    Public Shared Function GetTableValue(ByVal HostFramework As Act.Framework.ActFramework,
                                         ByVal FieldName As String,
                                         ByVal CurrentCompany As Act.Framework.Companies.Company,
                                         ByVal sEmptyReturnStringValue As String) As String
        Try

            Dim sReturnString As String = String.Empty
            Dim cFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
            Try
                ' A resolution error is converted to ACTFieldNotFound. A name that resolves to
                ' nothing is handled by the Else branch below.
                cFieldDescriptor = GetCompanyFieldDescriptorByANY(FieldName, HostFramework)
            Catch ex As Exception
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_COMPANY.ToString)
            End Try
            If Not cFieldDescriptor Is Nothing Then
                'GetValue based on type of field
                Dim sStringValue As String = Nothing
                Dim iIntValue As Int32 = 0
                Dim cDecValue As Decimal = 0
                Dim dDateValue As Date = Nothing
                ' Assigning 0 to a Boolean gives False.
                Dim bBooleanValue As Boolean = 0
                Select Case cFieldDescriptor.ACTFieldType
                    Case Is = FieldDataType.Date
                        ' This CDate runs outside the inner Try. A value that cannot be converted
                        ' reaches the outer handler and is reported as ACTFieldNotFound.
                        dDateValue = CDate(cFieldDescriptor.GetValue(CurrentCompany))
                        Try
                            ' Comparing a Date with Nothing tests for the default date value,
                            ' which is treated as empty.
                            If dDateValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = dDateValue.ToLongDateString
                            End If
                        Catch ex As Exception
                        End Try

                    Case Is = FieldDataType.DateTime
                        Try
                            ' DateTime fields are rendered with ToLongDateString, so only the date
                            ' part appears and the time of day is dropped.
                            dDateValue = CDate((cFieldDescriptor.GetValue(CurrentCompany)))
                            If dDateValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = dDateValue.ToLongDateString
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.DateTimeDutyFree
                        Try
                            dDateValue = CDate(cFieldDescriptor.GetValue(CurrentCompany))
                            If dDateValue = Nothing Then
                                sReturnString = ""
                            Else
                                ' ToUniversalTime returns a Date, which is converted implicitly to
                                ' a string in the current culture's general format.
                                sReturnString = dDateValue.ToUniversalTime
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.Time
                        Try
                            dDateValue = CDate(cFieldDescriptor.GetValue(CurrentCompany))
                            If dDateValue = Nothing Then
                                sReturnString = ""
                            Else
                                ' Time fields show only the time of day, in the long time format.
                                sReturnString = dDateValue.ToLongTimeString
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.CharacterString, _
                             FieldDataType.AutoList, _
                             FieldDataType.MemoList, _
                             FieldDataType.List
                        Try
                            sStringValue = CStr(cFieldDescriptor.GetValue(CurrentCompany))
                            ' When this value is null, only sStringValue is set, so sReturnString
                            ' stays empty and later falls back to sEmptyReturnStringValue.
                            If sStringValue = Nothing Then
                                sStringValue = ""
                            Else
                                sReturnString = sStringValue
                            End If
                        Catch ex As Exception
                        End Try

                    Case Is = FieldDataType.ComboList
                        Try
                            sStringValue = CStr(cFieldDescriptor.GetValue(CurrentCompany))
                            If sStringValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = sStringValue
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.Memo
                        Try
                            sStringValue = CStr(cFieldDescriptor.GetValue(CurrentCompany))
                            If sStringValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = sStringValue
                            End If
                        Catch ex As Exception
                        End Try

                    Case Is = FieldDataType.Integer
                        Try
                            iIntValue = CInt(cFieldDescriptor.GetValue(CurrentCompany))
                            ' Comparing an Integer with Nothing tests for zero, so a stored 0
                            ' renders as empty and then as sEmptyReturnStringValue.
                            If iIntValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = iIntValue.ToString
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.Currency
                        Try
                            ' The value is kept as a decimal and formatted with the current
                            ' culture's currency format.
                            cDecValue = CDec(cFieldDescriptor.GetValue(CurrentCompany))
                            ' As with integers, a zero amount counts as empty, so 0 is shown as
                            ' the fallback text instead of a formatted zero.
                            If cDecValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = cDecValue.ToString("c")
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.Decimal
                        Try
                            cDecValue = CDec(cFieldDescriptor.GetValue(CurrentCompany))
                            ' A decimal of exactly 0 is likewise replaced by the fallback; any
                            ' other value uses the default ToString.
                            If cDecValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = cDecValue.ToString()
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.Percent
                        Try
                            ' Percent values are converted to Integer and printed with the d
                            ' format, so 15 becomes 15 with no percent sign. A fractional value is
                            ' rounded by CInt first.
                            iIntValue = CInt(cFieldDescriptor.GetValue(CurrentCompany))
                            If iIntValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = iIntValue.ToString("d")
                            End If
                        Catch ex As Exception
                        End Try
                    ' Pictures have no text form, so this branch leaves the result empty and the
                    ' fallback text is returned.
                    Case Is = FieldDataType.Picture

                    Case Is = FieldDataType.Telcom
                        Try
                            sStringValue = CStr(cFieldDescriptor.GetValue(CurrentCompany))
                            If sStringValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = sStringValue
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.URL
                        Try
                            sStringValue = CStr(cFieldDescriptor.GetValue(CurrentCompany))
                            If sStringValue = Nothing Then
                                sReturnString = ""
                            Else
                                sReturnString = sStringValue
                            End If
                        Catch ex As Exception
                        End Try
                    Case Is = FieldDataType.Boolean
                        Try
                            bBooleanValue = CBool(cFieldDescriptor.GetValue(CurrentCompany))
                            ' A False value equals Nothing for a Boolean, so this branch yields
                            ' False either way, and True otherwise.
                            If bBooleanValue = Nothing Then
                                sReturnString = "False"
                            Else
                                sReturnString = bBooleanValue.ToString
                            End If
                        Catch ex As Exception
                        End Try
                    Case Else
                        Try
                        Catch ex As Exception
                        End Try
                End Select
            Else
                ' An unresolved name throws here; the outer handler then replaces this with a new
                ' ACTFieldNotFound that uses the literal table name.
                Throw (New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_COMPANY.ToString))
            End If

            ' The fallback is applied before conversion as well as after, so that conversion works
            ' on the fallback text when the field was empty.
            If sReturnString = String.Empty Then
                sReturnString = sEmptyReturnStringValue
            End If
            ' Every result, not only memo text, passes through ConvertMEMOtoASC using a temporary
            ' RichTextBox that is disposed afterwards.
            Using rtbConvert As New System.Windows.Forms.RichTextBox()
                sReturnString = RTF.ConvertMEMOtoASC(sReturnString, rtbConvert)
            End Using

            ' The second check covers a conversion that returns empty text from a non-empty input.
            If sReturnString = String.Empty Then
                sReturnString = sEmptyReturnStringValue
            End If
            Return sReturnString
        Catch ex As Exception
            ' Any exception in the whole method, including formatting problems, is reported to the
            ' caller as ACTFieldNotFound.
            Throw (New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_COMPANY"))
        End Try

    End Function

    ''' <summary>
    ''' Adds a fixed set of eleven company columns to the grid: name, phone, address lines, city,
    ''' state, postal code, web, industry, ID/status and record manager. All of them share the given
    ''' visibility.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework,
                                                 ByVal GridEx As Janus.Windows.GridEX.GridEX,
                                                 ByVal lVisible As Boolean)
        Try
            ' Each call passes the field type, the COMPANY table label, the field key twice, and
            ' the text shown for the column.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "COMPANY", "COMPANY", "Company", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Telcom, "COMPANY", "Phone", "Phone", "Phone", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "ADDRESS_1", "ADDRESS_1", "Address 1", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "ADDRESS_2", "ADDRESS_2", "Address 2", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "CITY", "CITY", "City", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "STATE", "STATE", "State", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "ZIP_CODE", "ZIP_CODE", "Postal Code", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.URL, "COMPANY", "WEB_SITE", "WEB_SITE", "Web", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ComboList, "COMPANY", "INDUSTRY", "INDUSTRY", "Industry", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.ComboList, "COMPANY", "ID/STATUS", "ID/STATUS", "ID/Status", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "Record Manager", "Record Manager", "Record Manager", lVisible)
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Add Companies Columns based on Field Descriptors
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework,
                                                     ByVal GridEx As Janus.Windows.GridEX.GridEX,
                                                     ByVal lVisible As Boolean)
        ' This overload forwards with lUpdateCaption set to False.
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)
    End Sub
    ''' <summary>
    ''' Add Companies Columns based on Field Descriptors
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework,
                                                     ByVal GridEx As Janus.Windows.GridEX.GridEX,
                                                     ByVal lVisible As Boolean,
                                                     ByVal lUpdateCaption As Boolean)
        Try
            ' A hidden COMPANYID column is always added first, whatever lVisible is, so each grid
            ' row can carry its company key.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.CharacterString, "COMPANY", "COMPANYID", "COMPANYID", "COMPANYID", False)
            ' One column per company field descriptor, using its type, display name and alias.
            ' lVisible and lUpdateCaption are passed through unchanged.
            For Each cFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                GridExFunctions.GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, "COMPANY", cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next
        Catch
            Throw
        End Try
    End Sub

End Class
