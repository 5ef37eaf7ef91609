' Shared helpers on CustomSubEntity that turn Act company and opportunity records into display
' text, and that move a custom table's definition and preference files between databases through a
' password-protected zip. The text helpers choose a field descriptor, trying other lookups when
' the first finds nothing, read that field from each record and join the values with a carriage
' return or " ; ". Export fills a random temporary folder with each chosen table's schema,
' picklists and matching preference files, zips it and deletes it. Import unzips into its own
' temporary folder, finds the table's schema file, creates or updates the table, and copies the
' chosen files into the shared preference folder under the new table name. On failure, both
' transfer methods delete their temporary folder and rethrow, while the text helpers log the error
' and return Nothing.
Imports System.IO
Imports System.Data.OleDb
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.Zip
Imports Act.Shared
Imports system.data
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
imports Act.Framework.Calendaring
Imports Act.Framework.MutableEntities

Partial Public Class CustomSubEntity

#Region "Public methods"

#Region " GetListText "

    ''' <summary>
    ''' Joins the company field value of each company in the list into one string. Values are
    ''' separated by vbCr when lMultiLine is True and by " ; " otherwise. A Nothing list gives an
    ''' empty string, and a field that cannot be resolved gives a message string instead of values.
    ''' Any exception is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function GetCompanyListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompanyList As Act.Framework.Companies.CompanyList, ByVal lMultiLine As Boolean) As String
        Try
            Dim sCompanies As String = String.Empty
            ' The field is looked up by its display name first, then by its data member, so the
            ' text can still be built if one of the two lookups finds nothing.
            Dim cCompanyFieldDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
            If cCompanyFieldDescriptor Is Nothing Then
                cCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
            End If

            If cCompanyFieldDescriptor Is Nothing Then
                cCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
            End If

            If Not cCompanyFieldDescriptor Is Nothing Then
                If Not cCompanyList Is Nothing Then
                    For Each cCompany As Act.Framework.Companies.Company In cCompanyList
                        If lMultiLine Then
                            ' A separator is added only after sCompanies holds text, so the first
                            ' value is never preceded by one. Empty values after that still add a
                            ' separator, so "A", "", "C" gives "A" + vbCr + vbCr + "C". If the
                            ' first value is empty, the string stays empty and the next value is
                            ' added with no separator.
                            sCompanies = sCompanies + IIf(sCompanies = String.Empty, "", vbCr) + cCompanyFieldDescriptor.GetValue(cCompany)
                        Else
                            ' Same joining rule on one line: companies "A", "", "C" give "A ; ;
                            ' C".
                            sCompanies = sCompanies + IIf(sCompanies = String.Empty, "", " ; ") + cCompanyFieldDescriptor.GetValue(cCompany)
                        End If
                    Next
                End If
            Else
                ' The message takes the place of the list, so callers see this text and not an
                ' empty result when no company field descriptor could be found.
                sCompanies = "TBL_COMPANY.NAME is missing"
            End If

            Return sCompanies
        Catch Ex As Exception
            LogError.Write(Ex, "GetCompanyListText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Works like the three-argument overload, except that sCompaniesDisplayOrder names the display
    ''' field to show. If no field has that display name, the lookup falls back to the
    ''' TBL_COMPANY.NAME data member and then to the "Company" display name. A Nothing list here
    ''' returns Nothing, not an empty string.
    ''' </summary>
    Public Shared Function GetCompanyListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompanyList As Act.Framework.Companies.CompanyList, ByVal lMultiLine As Boolean, ByVal sCompaniesDisplayType As String, ByVal sCompaniesDisplayOrder As String) As String
        Try
            If cCompanyList IsNot Nothing Then
                Dim sCompanies As String = String.Empty
                Dim cCompanyFieldDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, sCompaniesDisplayOrder)
                If cCompanyFieldDescriptor Is Nothing Then
                    cCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                End If

                If cCompanyFieldDescriptor Is Nothing Then
                    cCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                End If

                If Not cCompanyFieldDescriptor Is Nothing Then

                    For Each cCompany As Act.Framework.Companies.Company In cCompanyList
                        Dim sCompanyDisplayValue As String = String.Empty
                        'DisplayType sCompaniesDisplayType has not been implemented!!!!
                        sCompanyDisplayValue = cCompanyFieldDescriptor.GetValue(cCompany)
                        ' The first value is taken as-is, even when it is empty. Later empty
                        ' values are skipped, so "A", "", "C" gives "A ; C", with no doubled
                        ' separator as in the other overload.
                        If sCompanies = String.Empty Then
                            sCompanies = sCompanyDisplayValue
                        Else
                            If sCompanyDisplayValue <> String.Empty Then
                                ' IIf picks the separator once per value: vbCr for multi-line
                                ' output, " ; " for single-line output.
                                sCompanies = sCompanies & IIf(lMultiLine, vbCr, " ; ") & sCompanyDisplayValue
                            End If
                        End If
                    Next

                Else
                    sCompanies = "TBL_COMPANY.NAME is missing"
                End If
                Return sCompanies
            End If
        Catch Ex As Exception
            ' The error is logged, and control falls through to the final Return Nothing, the same
            ' result given for a Nothing list.
            LogError.Write(Ex, "GetGroupListText:Sorted")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the name of a single company. The TBL_COMPANY.NAME data member is tried before the
    ''' "Company" display name, which is the reverse of the order used in the list overloads. A
    ''' missing descriptor gives the message string, and an exception is logged and gives Nothing.
    ''' </summary>
    Public Shared Function GetCompanyText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompany As Act.Framework.Companies.Company) As String
        Try
            Dim sCompany As String = String.Empty
            Dim cCompanyFieldDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
            If cCompanyFieldDescriptor Is Nothing Then
                cCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
            End If
            If Not cCompanyFieldDescriptor Is Nothing Then
                sCompany = cCompanyFieldDescriptor.GetValue(cCompany)
            Else
                sCompany = "TBL_COMPANY.NAME is missing"
            End If

            Return sCompany
        Catch Ex As Exception
            LogError.Write(Ex, "GetCompanyText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the opportunity name of each opportunity in the list, using vbCr or " ; " as the
    ''' separator. It follows the same joining rule as the first company overload: empty values
    ''' after the first still add a separator. A Nothing list gives an empty string, and a missing
    ''' name field gives a message string.
    ''' </summary>
    Public Shared Function GetOpportunityListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal lMultiLine As Boolean) As String
        Try
            Dim sOpportunities As String = String.Empty
            If cOpportunityList IsNot Nothing Then
                ' The descriptor is resolved once, before the loop. There is no fallback lookup
                ' here, so a Nothing result goes straight to the message branch.
                Dim cOpportunityFieldDescriptor As OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)
                If cOpportunityFieldDescriptor IsNot Nothing Then
                    For Each cOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunityList
                        If lMultiLine Then
                            sOpportunities = sOpportunities + IIf(sOpportunities = String.Empty, "", vbCr) + cOpportunityFieldDescriptor.GetValue(cOpportunity)
                        Else
                            sOpportunities = sOpportunities + IIf(sOpportunities = String.Empty, "", " ; ") + cOpportunityFieldDescriptor.GetValue(cOpportunity)
                        End If
                    Next
                Else
                    sOpportunities = "TBL_OPPORTUNITY.NAME field is missing"
                End If
            End If
            Return sOpportunities
        Catch Ex As Exception
            LogError.Write(Ex, "GetOpportunityListText")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows the field named by sOpportunityDisplayOrder, through a mutable field descriptor. Empty
    ''' values after the first are skipped, so "A", "", "C" gives "A ; C". If no descriptor is
    ''' found, the message string is returned even though the requested field may not be
    ''' TBL_OPPORTUNITY.NAME. A Nothing list, or an exception after logging, returns Nothing.
    ''' </summary>
    Public Shared Function GetOpportunityListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal lMultiLine As Boolean, ByVal sOpportunityDisplayType As String, ByVal sOpportunityDisplayOrder As String) As String
        Try
            If cOpportunityList IsNot Nothing Then
                Dim sOpportunities As String = String.Empty
                Dim cOpportunityFieldDescriptor As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOpportunityDisplayOrder)
                If cOpportunityFieldDescriptor IsNot Nothing Then
                    For Each cOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunityList
                        Dim sOpportunityDisplayValue As String = String.Empty
                        'DisplayType sOpportunitiesDisplayType has not been implemented!!!!
                        sOpportunityDisplayValue = cOpportunityFieldDescriptor.GetValue(cOpportunity)
                        If sOpportunities = String.Empty Then
                            sOpportunities = sOpportunityDisplayValue
                        Else
                            If sOpportunityDisplayValue <> String.Empty Then
                                sOpportunities = sOpportunities & IIf(lMultiLine, vbCr, " ; ") & sOpportunityDisplayValue
                            End If
                        End If
                    Next
                    Return sOpportunities
                Else
                    Return "TBL_OPPORTUNITY.NAME field is missing"
                End If
            End If
        Catch Ex As Exception
            LogError.Write(Ex, "GetOpportunityListText:Sorted")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns one opportunity's name through the same TBL_OPPORTUNITY.NAME lookup as the list
    ''' overload.
    ''' </summary>
    Public Shared Function GetOpportunityText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        Try
            Dim sOpportunity As String = String.Empty
            Dim cOpportunityFieldDescriptor As OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)
            ' There is no Nothing check on the descriptor. If the lookup fails, this call throws,
            ' and the Catch below logs the error and returns Nothing.
            sOpportunity = cOpportunityFieldDescriptor.GetValue(cOpportunity)
            Return sOpportunity
        Catch Ex As Exception
            LogError.Write(Ex, "GetOpportunityText")
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Writes the settings of each named custom table into one zip at ZipFilePathAndName, protected
    ''' with Password. Each fileType flag selects one kind of content. DTB is the schema and gates
    ''' picklists, while the others select preference files named after the table in
    ''' PreferenceFolderShared. The return value is the zip utility's result. Any earlier exception
    ''' deletes the temporary folder and is rethrown to the caller.
    ''' </summary>
    Public Shared Function ExportCustomTableSettings(ByVal HostFramework As Act.Framework.ActFramework, _
                                                                 ByVal aryEntityNames As ArrayList, _
                                                                 ByVal PreferenceFolderShared As String, _
                                                                 ByVal ZipFilePathAndName As String, _
                                                                 ByVal Password As String, _
                                                                 ByVal fileTypeDTB As Boolean, _
                                                                 ByVal fileTypeDLY As Boolean, _
                                                                 ByVal fileTypeLAY As Boolean, _
                                                                 ByVal fileTypeRULE As Boolean, _
                                                                  ByVal fileTypeMATH As Boolean, _
                                                                 ByVal fileTypeDOC As Boolean, _
                                                                 ByVal fileTypeRTF As Boolean, _
                                                                 ByVal fileTypeTPL As Boolean, _
                                                                 ByVal fileTypeTOOL As Boolean, _
                                                                  ByVal fileTypePICKLISTS As Boolean) As Boolean

        ' A random file name with its extension removed gives a fresh folder under the system temp
        ' path. The trailing backslash lets later code append file names directly to this path.
        Dim strTempFolder As String = Path.GetTempPath & Computer.JustFileNameNoExt(Path.GetRandomFileName()) & "\"
        Try
            System.IO.Directory.CreateDirectory(strTempFolder)
            ' The picklists subfolder is created only when picklists are requested. Import reads
            ' this subfolder back. The write below spells it "PickLists", which names the same
            ' folder on Windows's case-insensitive file system.
            If fileTypePICKLISTS Then System.IO.Directory.CreateDirectory(strTempFolder & "picklists\")
            Dim cCustomEntityDescriptor As CustomEntityDescriptor
            Dim cCustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

            Dim strEntityName As String = String.Empty
            For Each EntityName As String In aryEntityNames
                strEntityName = EntityName.ToString
                cCustomEntityDescriptor = Nothing
                cCustomSubEntityManager = Nothing

                ' Each entry is looked up by name. The descriptor's Name, not the passed string,
                ' is used for every file name below, so the exported files carry the framework's
                ' spelling.
                cCustomEntityDescriptor = HostFramework.CustomEntities.GetCustomEntityDescriptor(strEntityName)
                cCustomSubEntityManager = GetEntityManager(HostFramework, cCustomEntityDescriptor.Name)

                If fileTypeDTB Then
                    Dim dsSchema As New DataSet()
                    dsSchema = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, cCustomSubEntityManager, cCustomEntityDescriptor)

                    'To make sure we are not including the framework entity
                    For Each cDataRow As DataRow In dsSchema.Tables(0).Rows
                        cDataRow("FieldDescriptor") = Nothing
                    Next

                    ' WriteSchema embeds the table definitions in the .DTB file alongside the
                    ' rows, so import can rebuild the DataSet from this single file. The file sits
                    ' in the zip root as "<table name>.DTB", which is the name import searches
                    ' for.
                    dsSchema.WriteXml(strTempFolder & cCustomEntityDescriptor.Name & ".DTB", System.Data.XmlWriteMode.WriteSchema)
                    dsSchema = Nothing
                    'code to capture picklists items
                    If fileTypePICKLISTS Then

                        ' Every custom field of the table that has a picklist gets its own XML
                        ' file. The file holds one row per item, with its Description and Value,
                        ' and is named after the picklist.
                        For Each cDBFieldDescriptor In cCustomSubEntityManager.GetCustomEntityFieldDescriptors
                            If HostFramework.PickLists.GetPickLists(cDBFieldDescriptor) IsNot Nothing Then
                                Dim ps As DataTable = New DataTable("PickListItems")
                                ps.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
                                ps.Columns.Add(New DataColumn("Value", Type.GetType("System.Object")))
                                ps.AcceptChanges()
                                For Each Item As PickLists.PickListItem In HostFramework.PickLists.GetPickLists(cDBFieldDescriptor).Items
                                    ps.Rows.Add(Item.Description, Item.Value)
                                Next

                                ' Replacing "/" illegal character a file, folder or zip name 
                                ps.WriteXml(strTempFolder & "PickLists\" & HostFramework.PickLists.GetPickLists(cDBFieldDescriptor).Name.Replace("/", "__").Replace("\", "__") & ".xml")
                            End If
                        Next
                    End If
                End If
                ' Copy project icon
                If File.Exists(PreferenceFolderShared & cCustomEntityDescriptor.Name & ".JPG") Then
                    ' The table's icon is copied whenever it exists, whatever the flags are, and
                    ' it lands in the zip root beside the .DTB file. Import looks for the icon
                    ' there.
                    File.Copy(PreferenceFolderShared & cCustomEntityDescriptor.Name & ".JPG", strTempFolder & cCustomEntityDescriptor.Name & ".JPG")
                End If

                Dim dir As New DirectoryInfo(PreferenceFolderShared)
                ' The pattern "<name>.*" matches the files kept in the shared preference folder
                ' for this table, such as "Proj.layout" or "Proj.ColorRules.xml". Each flag below
                ' adds its own extension or name fragment, and the DLY flag covers both .DLY and
                ' .ATTACHEDLIST files.
                For Each File As System.IO.FileInfo In dir.GetFiles(cCustomEntityDescriptor.Name & ".*")
                    If (fileTypeDLY And File.Extension.ToUpper = ".DLY") Or (fileTypeDLY And File.Extension.ToUpper = ".ATTACHEDLIST") Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    If fileTypeLAY And File.Extension.ToUpper = ".LAYOUT" Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    If fileTypeRULE And File.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    If fileTypeMATH And File.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    If fileTypeDOC And File.Extension.ToUpper = ".DOC" Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    If fileTypeRTF And File.Extension.ToUpper = ".RTF" Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    If fileTypeTPL And File.Extension.ToUpper = ".TPL" Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    ' The TOOL flag copies two toolbar file kinds, ".ToolbarTop.xml" and
                    ' ".Toolbar.XML". The match is on the upper-cased file name, so letter case in
                    ' the file name does not matter.
                    If fileTypeTOOL And File.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                    If fileTypeTOOL And File.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then
                        System.IO.File.Copy(File.FullName, strTempFolder & File.Name)
                    End If
                Next

                ' A subfolder named after the table is copied whole, overwriting anything already
                ' there. Import checks for this subfolder first and, when it exists, takes the
                ' table's files from it and not from the zip root.
                If System.IO.Directory.Exists(PreferenceFolderShared & cCustomEntityDescriptor.Name) Then
                    My.Computer.FileSystem.CopyDirectory(PreferenceFolderShared & cCustomEntityDescriptor.Name, strTempFolder & cCustomEntityDescriptor.Name, True)
                End If
            Next
            ' The whole temporary folder is zipped, so everything written above, for every table
            ' in the list, ends up in one archive.
            Dim bIsFolderSuccessfullyZipped As Boolean = ZipUtil.ZipFiles(strTempFolder, ZipFilePathAndName, Password)

            ' A failure while deleting the temporary folder is ignored, so it cannot change the
            ' result of a zip that has already been written.
            Try
                'delete temporary folders and files created
                System.IO.Directory.Delete(strTempFolder, True)
            Catch ex As Exception
            End Try

            Return bIsFolderSuccessfullyZipped
        Catch ex As Exception
            ' The folder is deleted before the rethrow, and any error from the delete itself is
            ' swallowed, so the caller sees the original exception.
            Try
                If System.IO.Directory.Exists(strTempFolder) Then System.IO.Directory.Delete(strTempFolder, True)
            Catch
            End Try
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Convenience overload that uses NewTableName as the display name as well, then delegates all
    ''' remaining arguments unchanged to the full overload below.
    ''' </summary>
    Public Shared Function ImportCustomTableSettings(ByVal HostFramework As Act.Framework.ActFramework, _
                                          ByVal ImportTableName As String, _
                                          ByVal NewTableName As String, _
                                          ByVal NewTableDescription As String, _
                                          ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity, _
                                          ByVal IsNewTable As Boolean, _
                                          ByVal PreferenceFolderShared As String, _
                                          ByVal ZipFilePathAndName As String, _
                                          ByVal Password As String, _
                                          ByVal fileTypeDTB As Boolean, _
                                          ByVal fileTypeDLY As Boolean, _
                                          ByVal fileTypeLAY As Boolean, _
                                          ByVal fileTypeRULE As Boolean, _
                                          ByVal fileTypeMATH As Boolean, _
                                          ByVal fileTypeDOC As Boolean, _
                                          ByVal fileTypeRTF As Boolean, _
                                          ByVal fileTypeTPL As Boolean, _
                                          ByVal fileTypeTOOL As Boolean, _
                                          ByVal fileTypePICKLISTS As Boolean, _
                                          ByVal Overwrite As Boolean) As Boolean
        Return ImportCustomTableSettings(HostFramework, ImportTableName, NewTableName, NewTableName, NewTableDescription, parentEntities, IsNewTable, PreferenceFolderShared, ZipFilePathAndName, Password,
                                         fileTypeDTB, fileTypeDLY, fileTypeLAY, fileTypeRULE, fileTypeMATH, fileTypeDOC, fileTypeRTF, fileTypeTPL, fileTypeTOOL, fileTypePICKLISTS, Overwrite)

    End Function
    ''' <summary>
    ''' Restores one table, ImportTableName, from a zip written by ExportCustomTableSettings into a
    ''' new or existing table called NewTableName. On success it returns True. If the table's .DTB
    ''' file is missing, or any other step fails, the temporary folder is deleted and the exception
    ''' is rethrown. When IsNewTable is False, a table named NewTableName must already exist,
    ''' because its descriptor names every destination path.
    ''' </summary>
    Public Shared Function ImportCustomTableSettings(ByVal HostFramework As Act.Framework.ActFramework, _
                                         ByVal ImportTableName As String, _
                                         ByVal NewTableName As String, _
                                         ByVal NewTableDisplayName As String, _
                                         ByVal NewTableDescription As String, _
                                         ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity, _
                                         ByVal IsNewTable As Boolean, _
                                         ByVal PreferenceFolderShared As String, _
                                         ByVal ZipFilePathAndName As String, _
                                         ByVal Password As String, _
                                         ByVal fileTypeDTB As Boolean, _
                                         ByVal fileTypeDLY As Boolean, _
                                         ByVal fileTypeLAY As Boolean, _
                                         ByVal fileTypeRULE As Boolean, _
                                         ByVal fileTypeMATH As Boolean, _
                                         ByVal fileTypeDOC As Boolean, _
                                         ByVal fileTypeRTF As Boolean, _
                                         ByVal fileTypeTPL As Boolean, _
                                         ByVal fileTypeTOOL As Boolean, _
                                         ByVal fileTypePICKLISTS As Boolean, _
                                         ByVal Overwrite As Boolean) As Boolean

        Dim strTempFolder As String = Path.GetTempPath & Computer.JustFileNameNoExt(Path.GetRandomFileName()) & "\"
        Try
            System.IO.Directory.CreateDirectory(strTempFolder)

            Dim dir As New DirectoryInfo(strTempFolder)
            Dim ImportFileName As String = String.Empty

            ' The archive is unpacked into a folder private to this call, so files from other
            ' imports cannot be mixed into this search.
            ZipUtil.UnZipFiles(ZipFilePathAndName, strTempFolder, Password, False)

            Dim dsSchema As DataSet

            Dim cNewCustomEntityDescriptor As CustomEntityDescriptor

            Dim strDTBFile As String = String.Empty
            For Each File As System.IO.FileInfo In dir.GetFiles("*.DTB")
                ' The export writes <name>.DTB: the pattern takes its extension as written (a case-sensitive
                ' file system needs it so). Both names are compared in upper case, and only the first
                ' matching file is used.
                If ImportTableName.ToUpper = Computer.JustFileNameNoExt(File.FullName).ToUpper Then
                    strDTBFile = File.FullName
                    Exit For
                End If
            Next

            ' A missing schema file is raised as an exception here, and the outer Catch then
            ' deletes the temporary folder and passes the exception on.
            If strDTBFile = String.Empty Then
                Throw New Exception(ImportTableName & " was not found in the zip file.")
            Else
                ImportFileName = JustFileNameNoExt(strDTBFile)
                dsSchema = DataSchema.PopulateDataSetfromTemplate(HostFramework, "Projects", strDTBFile)
            End If


            ' A new table is always created from the zip's "Schema" table. For an existing table,
            ' the schema is applied only when DTB is selected. In both cases the descriptor is
            ' then fetched again by name, so the copy steps below have it even when the schema was
            ' not touched.
            If IsNewTable Then
                cNewCustomEntityDescriptor = NewSubEntity(HostFramework, NewTableName, NewTableDisplayName, parentEntities, True, NewTableDescription, dsSchema.Tables("Schema"))
            Else
                If fileTypeDTB = True Then
                    cNewCustomEntityDescriptor = UpdatedSubEntity(HostFramework, NewTableName, NewTableDisplayName, parentEntities, True, String.Empty, dsSchema.Tables("Schema"))
                End If
                cNewCustomEntityDescriptor = HostFramework.CustomEntities.GetCustomEntityDescriptor(NewTableName)

            End If

            ' The icon from the zip root is renamed from the imported table's name to the new
            ' table's name, and it replaces any icon already in the shared folder.
            If File.Exists(strTempFolder & Computer.JustFileNameNoExt(strDTBFile) & ".JPG") Then
                File.Copy(strTempFolder & Computer.JustFileNameNoExt(strDTBFile) & ".JPG", PreferenceFolderShared & cNewCustomEntityDescriptor.Name & ".JPG", True)
            End If

            ' When the zip holds a subfolder named after the imported table, the files are taken
            ' from that subfolder and picklists are imported. Otherwise the files are taken from
            ' the zip root by the "<name>.*" pattern, and picklists are not imported. Only the top
            ' level of the subfolder is read.
            If Directory.Exists(strTempFolder & ImportFileName & "\") Then
                dir = New DirectoryInfo(strTempFolder & ImportFileName & "\")

                For Each File As System.IO.FileInfo In dir.GetFiles

                    Dim FullSourcePathAndFileName As String = File.FullName
                    Dim FullDestinationPathAndFileName As String = String.Empty
                    ' The dot count is the length lost when dots are removed. Names with two or
                    ' more dots lose everything up to the first dot, so "Proj.Main.layout" is
                    ' written as "Main.layout" in the new table's folder. Names with one dot keep
                    ' their full name.
                    If Len(File.Name) - Len(File.Name.Replace(".", "")) > 1 Then
                        FullDestinationPathAndFileName = PreferenceFolderShared & cNewCustomEntityDescriptor.Name & "\" & File.Name.Substring(File.Name.IndexOf(".") + 1)
                    Else
                        FullDestinationPathAndFileName = PreferenceFolderShared & cNewCustomEntityDescriptor.Name & "\" & File.Name
                    End If

                    Dim bCopyFile As Boolean = False
                    If Not System.IO.Directory.Exists(PreferenceFolderShared & cNewCustomEntityDescriptor.Name & "\") Then
                        ' The destination folder is created on first use. Windows treats the
                        ' upper-cased name as the same folder that the check above looks for.
                        System.IO.Directory.CreateDirectory(PreferenceFolderShared & cNewCustomEntityDescriptor.Name.ToUpper & "\")
                    End If

                    ' Pictures are always selected, whatever the flags are. Every other file needs
                    ' its matching flag.
                    If File.Extension.ToUpper = ".JPG" Then
                        bCopyFile = True
                    End If
                    If (fileTypeDLY And File.Extension.ToUpper = ".DLY") Or (fileTypeDLY And File.Extension.ToUpper = ".ATTACHEDLIST") Then
                        bCopyFile = True
                    End If
                    If fileTypeLAY And File.Extension.ToUpper = ".LAYOUT" Then
                        bCopyFile = True
                    End If
                    ' In this branch the match looks only for "ColorRules.XML",
                    ' "MathFunctions.XML" and "Toolbar", with no leading dot. Any file whose name
                    ' contains one of these passes, which is looser than the ".ColorRules.XML"
                    ' style tests used for the zip root below.
                    If fileTypeRULE And File.Name.ToUpper.Contains("ColorRules.XML".ToUpper) Then
                        bCopyFile = True
                    End If
                    If fileTypeMATH And File.Name.ToUpper.Contains("MathFunctions.XML".ToUpper) Then
                        bCopyFile = True
                    End If
                    If fileTypeDOC And File.Extension.ToUpper = ".DOC" Then
                        bCopyFile = True
                    End If
                    If fileTypeRTF And File.Extension.ToUpper = ".RTF" Then
                        bCopyFile = True
                    End If
                    If fileTypeTPL And File.Extension.ToUpper = ".TPL" Then
                        bCopyFile = True
                    End If
                    If fileTypeTOOL And File.Name.ToUpper.Contains("Toolbar".ToUpper) Then
                        bCopyFile = True
                    End If
                    If bCopyFile Then
                        ' A selected file whose destination ends in "<new name>.JPG" is treated as
                        ' the table icon. It goes to the shared folder root, not the table
                        ' subfolder, and always replaces the existing icon.
                        If FullDestinationPathAndFileName.ToUpper.EndsWith(cNewCustomEntityDescriptor.Name.ToUpper & ".JPG") Then
                            System.IO.File.Copy(FullSourcePathAndFileName, PreferenceFolderShared & cNewCustomEntityDescriptor.Name & ".JPG", True)
                        Else
                            ' A file already at the destination is replaced only when Overwrite is
                            ' True. Otherwise it is kept and the imported copy is dropped, while
                            ' files not yet present are always copied.
                            If System.IO.File.Exists(FullDestinationPathAndFileName) Then
                                If Overwrite = True Then
                                    System.IO.File.Copy(FullSourcePathAndFileName, FullDestinationPathAndFileName, True)
                                End If
                            Else
                                System.IO.File.Copy(FullSourcePathAndFileName, FullDestinationPathAndFileName)
                            End If
                        End If
                    Else
                        Dim dummy As String = "DD"
                    End If
                Next

                If fileTypePICKLISTS Then
                    ' Picklist failures are logged and caught here, so the table and its files
                    ' stay imported even when a picklist cannot be loaded.
                    Try

                        dir = New DirectoryInfo(strTempFolder & "picklists\")
                        If System.IO.Directory.Exists(dir.FullName) Then
                            For Each File As System.IO.FileInfo In dir.GetFiles("*.xml")
                                ' Each picklist file name without its extension is passed, as
                                ' written by export, as the picklist's name.
                                ImportPickLists(HostFramework, JustFileNameNoExt(File.Name), File.FullName)
                            Next
                        End If

                    Catch ex As Exception
                        LogError.Write(ex, "fileTypePICKLISTS = True")
                    End Try
                End If
            Else
                ' Root files are matched by the imported table's name, but written under the new
                ' table's name. With ImportFileName "Proj" and new name "Proj2",
                ' "Proj.Main.layout" becomes "Proj2\Main.layout", while "Proj.layout" becomes
                ' "Proj2\Proj.layout".
                For Each File As System.IO.FileInfo In dir.GetFiles(ImportFileName & ".*")

                    Dim FullSourcePathAndFileName As String = File.FullName
                    Dim FullDestinationPathAndFileName As String = String.Empty
                    If Len(File.Name) - Len(File.Name.Replace(".", "")) > 1 Then
                        FullDestinationPathAndFileName = PreferenceFolderShared & cNewCustomEntityDescriptor.Name & "\" & File.Name.Substring(File.Name.IndexOf(".") + 1)
                    Else
                        FullDestinationPathAndFileName = PreferenceFolderShared & cNewCustomEntityDescriptor.Name & "\" & File.Name
                    End If

                    Dim bCopyFile As Boolean = False
                    If Not System.IO.Directory.Exists(PreferenceFolderShared & cNewCustomEntityDescriptor.Name & "\") Then
                        System.IO.Directory.CreateDirectory(PreferenceFolderShared & cNewCustomEntityDescriptor.Name.ToUpper & "\")
                    End If

                    If File.Extension.ToUpper = ".JPG" Then
                        bCopyFile = True
                    End If
                    If (fileTypeDLY And File.Extension.ToUpper = ".DLY") Or (fileTypeDLY And File.Extension.ToUpper = ".ATTACHEDLIST") Then
                        bCopyFile = True
                    End If
                    If fileTypeLAY And File.Extension.ToUpper = ".LAYOUT" Then
                        bCopyFile = True
                    End If
                    ' Root files use the stricter dotted fragments that export writes, so only
                    ' names like "<table>.ColorRules.xml" are selected by RULE, MATH and TOOL.
                    If fileTypeRULE And File.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then
                        bCopyFile = True
                    End If
                    If fileTypeMATH And File.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then
                        bCopyFile = True
                    End If
                    If fileTypeDOC And File.Extension.ToUpper = ".DOC" Then
                        bCopyFile = True
                    End If
                    If fileTypeRTF And File.Extension.ToUpper = ".RTF" Then
                        bCopyFile = True
                    End If
                    If fileTypeTPL And File.Extension.ToUpper = ".TPL" Then
                        bCopyFile = True
                    End If
                    If fileTypeTOOL And File.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then
                        bCopyFile = True
                    End If
                    If fileTypeTOOL And File.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then
                        bCopyFile = True
                    End If
                    If bCopyFile Then
                        If FullDestinationPathAndFileName.ToUpper.EndsWith(cNewCustomEntityDescriptor.Name.ToUpper & ".JPG") Then
                            System.IO.File.Copy(FullSourcePathAndFileName, PreferenceFolderShared & cNewCustomEntityDescriptor.Name & ".JPG", True)
                        Else
                            If System.IO.File.Exists(FullDestinationPathAndFileName) Then
                                If Overwrite = True Then
                                    System.IO.File.Copy(FullSourcePathAndFileName, FullDestinationPathAndFileName, True)
                                End If
                            Else
                                System.IO.File.Copy(FullSourcePathAndFileName, FullDestinationPathAndFileName)
                            End If
                        End If
                    Else
                        Dim dummy As String = "DD"
                    End If
                Next
            End If

            ' Cleanup errors are ignored, so a leftover temporary folder does not turn a finished
            ' import into a failure.
            Try
                'delete temporary folders and files created
                System.IO.Directory.Delete(strTempFolder, True)
            Catch ex As Exception
            End Try

            ' True only means that no step threw. Files skipped because Overwrite is False, or
            ' because their flag was off, are not reported.
            Return True
        Catch ex As Exception
            Try
                ' The temporary folder is removed before the original exception is rethrown, and
                ' any error from that delete is swallowed.
                If System.IO.Directory.Exists(strTempFolder) Then System.IO.Directory.Delete(strTempFolder, True)
            Catch
            End Try
            Throw ex
        End Try

    End Function

#End Region
End Class
