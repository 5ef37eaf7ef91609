' Builds display text for company and opportunity lists by reading one field through a field
' descriptor and joining the values, and moves custom table settings into and out of a
' password-protected zip. Export stages each table's schema, pick lists and matching preference
' files in a new temp folder, zips it and deletes the folder. Import unzips into another temp
' folder, creates or updates the table from the staged schema, and copies the selected files back
' into the shared preference folder. Two helpers list the table names or files held by such a zip
' in the same way. A small filter class turns a field and a typed prefix into a LIKE clause
' returned through IFilterCriteria.
Imports Act.Framework.CustomEntities
Imports System.Drawing.Drawing2D
Imports Act.UI.CustomEntities
Imports Act.Framework
Imports System.Drawing.Printing
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraPrinting
Imports Act.Framework.Building
Imports Act.Framework.FilterServices
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports Act.Framework.DocumentServices
Imports Gallanex.Common.Views
Imports Act.UI
Imports Gallanex.Common.UI
Imports DevExpress.XtraRichEdit.Utils
Imports Gallanex.Common.Views.Layout
Imports Gallanex.Common.Data
Imports System.Drawing
Imports Act.Framework.Contacts
Imports Act.Framework.Enquiries
Imports DevExpress.XtraRichEdit.Forms
Imports Act.Framework.Components
Imports DevComponents.DotNetBar

Partial Public Class CustomSubEntity

#Region " Company List Functions"

    ''' <summary>
    ''' Returns Nothing when the list is Nothing or any step throws. Otherwise it returns the joined
    ''' values, or a fixed message when no descriptor is found. Values are joined with " ; ", and
    ''' empty values after the first non-empty one are skipped: values "A", "", "B" give "A ; B".
    ''' While the result is still empty, the next value simply replaces it, so "", "B" gives "B"
    ''' with no leading separator.
    ''' </summary>
    Public Shared Function GetCompanyListText(ByVal HostFramework As ActFramework, _
                                  ByVal cCompanyList As Companies.CompanyList, _
                                  ByVal lMultiLine As Boolean, _
                                  ByVal sCompaniesDisplayType As String, _
                                  ByVal sCompaniesDisplayOrder As String) As String
        ' this returns a ; delimited list of Company names to be displayed in a gridcell

        Try
            If cCompanyList Is Nothing = False Then

                Dim sCompanyList As String = String.Empty


                ' The descriptor lookup falls back in a fixed order. It tries the field whose
                ' display name is sCompaniesDisplayOrder, then the field bound to
                ' TBL_COMPANY.NAME, then the field displayed as "Company". The first one found is
                ' used for every company in the list.
                Dim oDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, sCompaniesDisplayOrder)
                If oDescriptor Is Nothing Then
                    oDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                End If
                If oDescriptor Is Nothing Then
                    oDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                End If

                If oDescriptor Is Nothing = False Then
                    ' Each company is read through the same descriptor, so the field chosen above
                    ' decides the text of every entry.
                    For Each oCompany As Act.Framework.Companies.Company In cCompanyList
                        Dim sValue As String = String.Empty
                        sValue = oDescriptor.GetValue(oCompany)
                        If sCompanyList = String.Empty Then
                            sCompanyList = sValue
                        Else
                            If sValue <> String.Empty Then
                                sCompanyList = sCompanyList & " ; " & sValue
                            End If

                        End If
                    Next
                Else
                    ' When no descriptor is found, this message text is returned in place of names
                    ' rather than Nothing.
                    sCompanyList = "TBL_COMPANY.NAME is missing"
                End If

                Return sCompanyList
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetGroupListText:Sorted")
        End Try

        Return Nothing


    End Function

    ''' <summary>
    ''' Reads one company's name through the TBL_COMPANY.NAME field, falling back to the field
    ''' displayed as "Company". It returns the fixed message if neither exists and Nothing if
    ''' reading throws. Unlike the list function, it does not consult a display-order field.
    ''' </summary>
    Public Shared Function GetCompanyText(ByVal HostFramework As ActFramework, _
                               ByVal cCompany As Act.Framework.Companies.Company) As String

        Try
            Dim sText As String = String.Empty
            Dim oDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
            If oDescriptor Is Nothing Then oDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
            If oDescriptor Is Nothing = False Then
                sText = oDescriptor.GetValue(cCompany)
            Else
                sText = "TBL_COMPANY.NAME is missing"
            End If

            Return sText
        Catch ex As Exception
            LogError.Write(ex, "GetCompanyText")
            Return Nothing
        End Try
    End Function

#End Region

#Region "Opportunity Functions"

    ''' <summary>
    ''' Joins each opportunity's TBL_OPPORTUNITY.NAME value, separated by vbCr when lMultiLine is
    ''' set and by " ; " otherwise. A Nothing list returns an empty string here, not Nothing. Empty
    ''' values are not skipped, because the separator is added whenever the text built so far is
    ''' non-empty: values "A", "", "B" give "A ;  ; B".
    ''' </summary>
    Public Shared Function GetOpportunityListText(ByVal HostFramework As ActFramework, _
                            ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                            ByVal lMultiLine As Boolean) As String
        ' this returns a ; delimited list of opportunity names to be displayed in a gridcell
        Try
            Dim sList As String = String.Empty

            If cOpportunityList Is Nothing = False Then
                Dim oDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)
                If oDescriptor Is Nothing = False Then
                    For Each oOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunityList
                        If lMultiLine Then
                            ' When the first values are empty, sList stays empty, so the first
                            ' non-empty value gets no separator in front of it.
                            sList = sList + IIf(sList = String.Empty, "", vbCr) + oDescriptor.GetValue(oOpportunity)
                        Else
                            sList = sList + IIf(sList = String.Empty, "", " ; ") + oDescriptor.GetValue(oOpportunity)
                        End If
                    Next
                Else
                    sList = "TBL_OPPORTUNITY.NAME field is missing"
                End If
            End If

            Return sList

        Catch ex As Exception
            LogError.Write(ex, "GetOpportunityListText")
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Follows the same joining rule as the company list: empty values after the first non-empty
    ''' one are dropped, and only " ; " is used. The field is looked up by sOpportunityDisplayOrder
    ''' alone, with no fallback to the name field. A missing field returns the message at once, and
    ''' a Nothing list or any exception returns Nothing.
    ''' </summary>
    Public Shared Function GetOpportunityListText(ByVal HostFramework As ActFramework, _
                    ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                    ByVal lMultiLine As Boolean, _
                    ByVal sOpportunityDisplayType As String, _
                    ByVal sOpportunityDisplayOrder As String) As String
        ' this returns a ; delimited list of opportunity names to be displayed in a gridcell

        Try

            If cOpportunityList Is Nothing = False Then

                Dim sOpportunityList As String = String.Empty


                Dim oDescriptor As MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOpportunityDisplayOrder)
                If oDescriptor Is Nothing = False Then
                    For Each oOportunity As Act.Framework.Opportunities.Opportunity In cOpportunityList
                        Dim sValue As String = String.Empty
                        sValue = oDescriptor.GetValue(oOportunity)
                        If sOpportunityList = String.Empty Then
                            sOpportunityList = sValue
                        Else
                            If sValue <> String.Empty Then
                                sOpportunityList = sOpportunityList & " ; " & sValue
                            End If

                        End If
                    Next
                Else
                    Return "TBL_OPPORTUNITY.NAME field is missing"
                End If

                Return sOpportunityList
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetOpportunityListText:Sorted")
        End Try

        Return Nothing


    End Function

    ''' <summary>
    ''' Reads TBL_OPPORTUNITY.NAME with no fallback field and no message text. Any exception raised
    ''' while looking up or reading the field is logged, and Nothing is returned.
    ''' </summary>
    Public Shared Function GetOpportunityText(ByVal HostFramework As ActFramework, _
                               ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String

        Try
            Dim sText As String = String.Empty
            Dim oDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)
            sText = oDescriptor.GetValue(cOpportunity)
            Return sText
        Catch ex As Exception
            LogError.Write(ex, "GetOpportunityText")
            Return Nothing
        End Try
    End Function

#End Region

#Region "Project Functions"

    ''' <summary>
    ''' Writes the chosen settings of each named custom table into one zip and returns the zip
    ''' utility's result. Each flag selects one kind of file: the .DTB schema, .DLY/.ATTACHEDLIST,
    ''' .LAYOUT, ColorRules and MathFunctions XML, .DOC, .RTF, .TPL and toolbar XML. Pick lists are
    ''' written only when both fileTypePICKLISTS and fileTypeDTB are set, because they are produced
    ''' inside the schema step. The table's .JPG and its whole preference subfolder are always
    ''' included when present, and errors are rethrown after the temp folder is removed.
    ''' </summary>
    Shared Function ExportCustomTableSettings(ByVal HostFramework As ActFramework, _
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

        Dim NewFolder As String
        Dim strTemp As String

        Try

            ' A random file name without its extension gives each call its own staging folder
            ' under the system temp path. The trailing backslash lets file names be appended
            ' directly.
            NewFolder = System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"

            System.IO.Directory.CreateDirectory(NewFolder)
            ' The picklists subfolder is created up front only when pick lists are exported. Files
            ' are written into it below only for tables whose schema is exported too.
            If fileTypePICKLISTS Then
                System.IO.Directory.CreateDirectory(NewFolder & "picklists\")
            End If

            strTemp = String.Empty

            For Each EntityName As String In aryEntityNames

                strTemp = EntityName.ToString

                Dim entityGallanexCheck As CustomEntityDescriptor = Nothing
                Dim entityCheck As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Nothing

                ' The descriptor's Name, not the passed string, is used for the entity manager and
                ' for every file name below.
                entityGallanexCheck = HostFramework.CustomEntities.GetCustomEntityDescriptor(strTemp)

                entityCheck = CustomSubEntity.GetEntityManager(HostFramework, entityGallanexCheck.Name)
                If fileTypeDTB Then
                    Dim ormSchema As DataSet = New DataSet
                    ' The schema DataSet comes from the entity manager and descriptor, and only
                    ' Tables(0) is touched below. Each row's FieldDescriptor value is cleared so
                    ' the descriptor objects are not written into the .DTB. WriteSchema stores the
                    ' table structure with the data, so the import can rebuild it from the file
                    ' alone.
                    ormSchema = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, entityCheck, entityGallanexCheck)
                    For Each DR As DataRow In ormSchema.Tables(0).Rows
                        DR.Item("FieldDescriptor") = Nothing
                    Next

                    ormSchema.WriteXml(NewFolder & entityGallanexCheck.Name & ".DTB", XmlWriteMode.WriteSchema)
                    ormSchema = Nothing

                    If fileTypePICKLISTS Then

                        Dim oDescriptor As CustomEntityFieldDescriptor()
                        oDescriptor = entityCheck.GetCustomEntityFieldDescriptors
                        For f As Integer = 0 To oDescriptor.Length - 1
                            Dim oDescriptorField As CustomEntityFieldDescriptor
                            oDescriptorField = oDescriptor(f)
                            ' A field has a pick list when the framework's pick list collection
                            ' holds an entry for its descriptor. Each such list becomes a
                            ' PickListItems table with Description and Value columns.
                            If HostFramework.PickLists.GetPickLists().Item(oDescriptorField) Is Nothing = False Then
                                Dim dtCompanies As DataTable
                                dtCompanies = New DataTable("PickListItems")
                                dtCompanies.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
                                ' Value is typed System.Object, so pick list values of any type
                                ' fit in the one column.
                                dtCompanies.Columns.Add(New DataColumn("Value", Type.GetType("System.Object")))
                                dtCompanies.AcceptChanges()

                                For Each item As PickLists.PickListItem In HostFramework.PickLists.GetPickLists().Item(oDescriptorField).Items
                                    dtCompanies.Rows.Add(New Object() {item.Description, item.Value})
                                Next

                                ' Slashes in the pick list name are replaced so the name can serve
                                ' as a file name: a list named "Region/Area" is written as
                                ' "Region__Area.xml". The import passes that file's base name on
                                ' to ImportPickLists.
                                dtCompanies.WriteXml(NewFolder & "PickLists\" & HostFramework.PickLists.GetPickLists().Item(oDescriptorField).Name.Replace("/", "__").Replace("\", "__") & ".xml")

                            End If

                        Next
                    End If

                End If
                ' The table picture is copied regardless of the file flags.
                If System.IO.File.Exists(PreferenceFolderShared & entityGallanexCheck.Name & ".JPG") Then
                    System.IO.File.Copy(PreferenceFolderShared & entityGallanexCheck.Name & ".JPG", NewFolder & entityGallanexCheck.Name & ".JPG")
                End If


                Dim DirectoryInfo = New System.IO.DirectoryInfo(PreferenceFolderShared)
                ' The pattern Name & ".*" picks files such as "Proj.layout" or
                ' "Proj.ColorRules.xml" from the shared folder. The .JPG also matches, but no
                ' condition below selects .JPG, so it is not copied a second time.
                For Each FileInfo In DirectoryInfo.GetFiles(entityGallanexCheck.Name & ".*")

                    ' And binds tighter than Or in Visual Basic, so this reads as (flag and .DLY)
                    ' or (flag and .ATTACHEDLIST). Both extensions depend on the same flag.
                    If fileTypeDLY And FileInfo.Extension.ToUpper = ".DLY" Or fileTypeDLY And FileInfo.Extension.ToUpper = ".ATTACHEDLIST" Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    If fileTypeLAY And FileInfo.Extension.ToUpper = ".LAYOUT" Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    ' ColorRules, MathFunctions and toolbar files are matched by a name fragment,
                    ' with both sides in upper case, so the case of the file name does not matter.
                    ' The extension checks compare Extension in upper case in the same way.
                    If fileTypeRULE And FileInfo.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    If fileTypeMATH And FileInfo.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    If fileTypeDOC And FileInfo.Extension.ToUpper = ".DOC" Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    If fileTypeRTF And FileInfo.Extension.ToUpper = ".RTF" Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    If fileTypeTPL And FileInfo.Extension.ToUpper = ".TPL" Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    If fileTypeTOOL And FileInfo.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                    If fileTypeTOOL And FileInfo.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then
                        System.IO.File.Copy(FileInfo.FullName, NewFolder & FileInfo.Name)
                    End If
                Next

                ' The table's subfolder is copied in full, with overwrite on, whatever the file
                ' flags say. The import applies the flags when it reads that folder back.
                If System.IO.Directory.Exists(PreferenceFolderShared & entityGallanexCheck.Name) Then
                    My.Computer.FileSystem.CopyDirectory(PreferenceFolderShared & entityGallanexCheck.Name, NewFolder & entityGallanexCheck.Name, True)
                End If

            Next


            ' The zip is built from the whole staging folder, and then the folder is deleted. A
            ' failed delete is ignored, so it cannot change the returned result.
            Dim bReturn As Boolean = Gallanex.Common.Utilities.Zip.ZipUtil.ZipFiles(NewFolder, ZipFilePathAndName, Password)
            Try
                System.IO.Directory.Delete(NewFolder, True)
            Catch ex As Exception

            End Try

            Return bReturn

        Catch ex As Exception
            ' The empty check covers a failure that happens before NewFolder is assigned. Cleanup
            ' errors are swallowed, and the original exception is rethrown.
            Try
                If Not String.IsNullOrEmpty(NewFolder) AndAlso System.IO.Directory.Exists(NewFolder) Then System.IO.Directory.Delete(NewFolder, True)
            Catch
            End Try
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' This shorter form uses NewTableName as the display name as well.
    ''' </summary>
    Shared Function ImportCustomTableSettings(ByVal HostFramework As ActFramework, _
                                                    ByVal ImportTableName As String, _
                                                    ByVal NewTableName As String, _
                                                    ByVal NewTableDescription As String, _
                                                    ByVal parentEntities As CustomEntities.ParentEntity, _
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
        Return ImportCustomTableSettings(HostFramework, ImportTableName, NewTableName, NewTableName, NewTableDescription, parentEntities, IsNewTable, PreferenceFolderShared, ZipFilePathAndName, Password, fileTypeDTB, fileTypeDLY, fileTypeLAY, fileTypeRULE, fileTypeMATH, fileTypeDOC, fileTypeRTF, fileTypeTPL, fileTypeTOOL, fileTypePICKLISTS, Overwrite)
    End Function
    ''' <summary>
    ''' Unzips a settings archive and creates or updates the table named NewTableName from the .DTB
    ''' whose base name matches ImportTableName. It then copies the flagged settings files into
    ''' PreferenceFolderShared. It returns True when it finishes; any failure removes the temp
    ''' folder and is rethrown, so False is never returned.
    ''' </summary>
    Shared Function ImportCustomTableSettings(ByVal HostFramework As ActFramework, _
                                                    ByVal ImportTableName As String, _
                                                    ByVal NewTableName As String, _
                                                    ByVal NewTableDisplayName As String, _
                                                    ByVal NewTableDescription As String, _
                                                    ByVal parentEntities As CustomEntities.ParentEntity, _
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

        Dim NewFolder As String

        Try


            ' The staging folder is named the same way as in the export, so each call unzips into
            ' its own folder.
            NewFolder = System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"

            System.IO.Directory.CreateDirectory(NewFolder)
            Dim DirectoryInfo As New System.IO.DirectoryInfo(NewFolder)
            Dim TBL_DTB As String = String.Empty

            Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, NewFolder, Password, False)
            Dim Table4Import As String = String.Empty
            ' Only top-level .dtb files are searched. The first file whose base name equals
            ' ImportTableName, ignoring case, is used; if none matches, an exception naming the
            ' table is raised.
            For Each FileInfo In DirectoryInfo.GetFiles("*.dtb")
                If ImportTableName.ToUpper = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(FileInfo.FullName).ToUpper Then
                    Table4Import = FileInfo.FullName
                    Exit For
                End If
            Next
            If Table4Import = String.Empty Then
                Throw New Exception(ImportTableName & " was not found in the zip file.")
            Else
                ' TBL_DTB holds the table name as it is spelled in the zip, which can differ from
                ' NewTableName. It names the subfolder and the file prefix looked for below.
                TBL_DTB = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Table4Import)
            End If


            ' The staged .DTB is turned back into a DataSet whose "Schema" table defines the
            ' fields passed on to create or update the table.
            Dim lDS As DataSet = DataSchema.PopulateDataSetfromTemplate(HostFramework, "Projects", Table4Import)
            Dim entityGallanexNew As CustomEntityDescriptor

            ' For a new table the staged schema is always applied. For an existing table it is
            ' applied only when fileTypeDTB is set.
            If IsNewTable = True Then
                entityGallanexNew = CustomSubEntity.NewSubEntity(HostFramework, NewTableName, NewTableDisplayName, _
                                                              parentEntities, True, NewTableDescription, lDS.Tables("Schema"))

            Else

                If fileTypeDTB = True Then
                    entityGallanexNew = CustomSubEntity.UpdatedSubEntity(HostFramework, NewTableName, NewTableDisplayName, _
                                                                     parentEntities, True, _
                                                                     String.Empty, _
                                                                     lDS.Tables("Schema"))
                End If

                ' The descriptor is read again by NewTableName, so entityGallanexNew is set even
                ' when the schema update above is skipped because fileTypeDTB is off.
                entityGallanexNew = HostFramework.CustomEntities.GetCustomEntityDescriptor(NewTableName)

            End If
            ' The picture at the zip's top level is copied over the table's picture in the shared
            ' folder. It replaces any existing picture regardless of Overwrite and the file flags.
            If System.IO.File.Exists(NewFolder & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Table4Import) & ".JPG") Then
                System.IO.File.Copy(NewFolder & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Table4Import) & ".JPG", PreferenceFolderShared & entityGallanexNew.Name & ".JPG", True)
            End If

            ' When the zip holds a subfolder named after the imported table, settings are taken
            ' only from that folder, and the top-level files named after the table are not read.
            ' Otherwise the top-level files are used. Pick lists are imported only on the
            ' subfolder path.
            If System.IO.Directory.Exists(NewFolder & TBL_DTB & "\") Then
                DirectoryInfo = New System.IO.DirectoryInfo(NewFolder & TBL_DTB & "\")
                For Each FileInfo In DirectoryInfo.GetFiles()
                    Dim BackupFileName As String = FileInfo.FullName
                    Dim DefaultFileName As String = String.Empty
                    ' The length difference counts the dots in the name. With more than one dot,
                    ' the text up to and including the first dot is dropped: "Old.ColorRules.XML"
                    ' becomes "ColorRules.XML" in the new table's folder, while "grid.layout"
                    ' keeps its name.
                    If Len(FileInfo.Name) - Len(FileInfo.Name.Replace(".", "")) > 1 Then
                        DefaultFileName = PreferenceFolderShared & entityGallanexNew.Name & "\" & FileInfo.Name.Substring(FileInfo.Name.IndexOf(".") + 1)
                    Else
                        DefaultFileName = PreferenceFolderShared & entityGallanexNew.Name & "\" & FileInfo.Name
                    End If
                    Dim lImport As Boolean = False
                    ' The target folder is created the first time a file needs it.
                    If System.IO.Directory.Exists(PreferenceFolderShared & entityGallanexNew.Name & "\") = False Then
                        System.IO.Directory.CreateDirectory(PreferenceFolderShared & entityGallanexNew.Name.ToUpper & "\")
                    End If
                    ' Pictures are always imported, and the other kinds depend on their flags. In
                    ' this branch, rule and math files need only contain ColorRules.XML or
                    ' MathFunctions.XML, and a toolbar file is any name containing "Toolbar".
                    If FileInfo.Extension.ToUpper = ".JPG" Then
                        lImport = True
                    End If
                    If fileTypeDLY And FileInfo.Extension.ToUpper = ".DLY" Or fileTypeDLY And FileInfo.Extension.ToUpper = ".ATTACHEDLIST" Then
                        lImport = True

                    End If
                    If fileTypeLAY And FileInfo.Extension.ToUpper = ".LAYOUT" Then
                        lImport = True
                    End If
                    If fileTypeRULE And FileInfo.Name.ToUpper.Contains("ColorRules.XML".ToUpper) Then
                        lImport = True
                    End If
                    If fileTypeMATH And FileInfo.Name.ToUpper.Contains("MathFunctions.XML".ToUpper) Then
                        lImport = True
                    End If
                    If fileTypeDOC And FileInfo.Extension.ToUpper = ".DOC" Then
                        lImport = True
                    End If
                    If fileTypeRTF And FileInfo.Extension.ToUpper = ".RTF" Then
                        lImport = True
                    End If
                    If fileTypeTPL And FileInfo.Extension.ToUpper = ".TPL" Then
                        lImport = True
                    End If
                    If fileTypeTOOL And FileInfo.Name.ToUpper.Contains("Toolbar".ToUpper) Then
                        lImport = True
                    End If
                    If lImport = True Then
                        ' A file whose target name ends with the table name plus .JPG is treated
                        ' as the table picture and copied to the shared folder's root, always
                        ' overwriting. For a table "Proj", a file "Proj.JPG" maps to
                        ' "Proj\Proj.JPG" and so lands in "Proj.JPG" at the root instead.
                        If DefaultFileName.ToUpper.EndsWith(entityGallanexNew.Name.ToUpper & ".JPG") Then
                            System.IO.File.Copy(BackupFileName, PreferenceFolderShared & entityGallanexNew.Name & ".JPG", True)
                        Else
                            ' Other files are copied into the table's folder when they are absent
                            ' there. An existing file is replaced only when Overwrite is set, and
                            ' is otherwise left as it is.
                            If System.IO.File.Exists(DefaultFileName) Then
                                If Overwrite = True Then
                                    System.IO.File.Copy(BackupFileName, DefaultFileName, True)
                                End If
                            Else
                                System.IO.File.Copy(BackupFileName, DefaultFileName)
                            End If
                        End If
                    End If
                Next
                ' Each .xml file in the staged picklists folder is passed to ImportPickLists with
                ' its base name and full path. Errors here are logged and do not stop the import.
                If fileTypePICKLISTS Then
                    Try
                        DirectoryInfo = New System.IO.DirectoryInfo(NewFolder & "picklists\")
                        If System.IO.Directory.Exists(DirectoryInfo.FullName) Then
                            For Each FileInfo In DirectoryInfo.GetFiles("*.xml")

                                ImportPickLists(HostFramework, Gallanex.Common.Utilities.Computer.JustFileNameNoExt(FileInfo.Name), FileInfo.FullName)

                            Next

                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "fileTypePICKLISTS = True")
                    End Try

                End If

            Else


                ' Without a subfolder, the top-level files named TBL_DTB followed by a dot and any
                ' extension are considered. Each is mapped into the new table's folder by the same
                ' dot rule as above. Here rule, math and toolbar files must contain the
                ' leading-dot fragments such as ".ColorRules.XML", which is how the export selects
                ' them.
                For Each FileInfo In DirectoryInfo.GetFiles(TBL_DTB & ".*")
                    Dim BackupFileName As String = FileInfo.FullName
                    Dim DefaultFileName As String = String.Empty
                    If Len(FileInfo.Name) - Len(FileInfo.Name.Replace(".", "")) > 1 Then
                        DefaultFileName = PreferenceFolderShared & entityGallanexNew.Name & "\" & FileInfo.Name.Substring(FileInfo.Name.IndexOf(".") + 1)
                    Else
                        DefaultFileName = PreferenceFolderShared & entityGallanexNew.Name & "\" & FileInfo.Name
                    End If
                    Dim lImport As Boolean = False
                    If System.IO.Directory.Exists(PreferenceFolderShared & entityGallanexNew.Name & "\") = False Then
                        System.IO.Directory.CreateDirectory(PreferenceFolderShared & entityGallanexNew.Name.ToUpper & "\")
                    End If

                    If FileInfo.Extension.ToUpper = ".JPG" Then
                        lImport = True
                    End If
                    If fileTypeDLY And FileInfo.Extension.ToUpper = ".DLY" Or fileTypeDLY And FileInfo.Extension.ToUpper = ".ATTACHEDLIST" Then
                        lImport = True

                    End If
                    If fileTypeLAY And FileInfo.Extension.ToUpper = ".LAYOUT" Then
                        lImport = True
                    End If
                    If fileTypeRULE And FileInfo.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then
                        lImport = True
                    End If

                    If fileTypeMATH And FileInfo.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then
                        lImport = True
                    End If

                    If fileTypeDOC And FileInfo.Extension.ToUpper = ".DOC" Then
                        lImport = True
                    End If
                    If fileTypeRTF And FileInfo.Extension.ToUpper = ".RTF" Then
                        lImport = True
                    End If
                    If fileTypeTPL And FileInfo.Extension.ToUpper = ".TPL" Then
                        lImport = True
                    End If
                    If fileTypeTOOL And FileInfo.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then
                        lImport = True
                    End If
                    If fileTypeTOOL And FileInfo.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then
                        lImport = True
                    End If

                    If lImport = True Then
                        If DefaultFileName.ToUpper.EndsWith(entityGallanexNew.Name.ToUpper & ".JPG") Then
                            System.IO.File.Copy(BackupFileName, PreferenceFolderShared & entityGallanexNew.Name & ".JPG", True)
                        Else
                            If System.IO.File.Exists(DefaultFileName) Then
                                If Overwrite = True Then
                                    System.IO.File.Copy(BackupFileName, DefaultFileName, True)
                                End If
                            Else
                                System.IO.File.Copy(BackupFileName, DefaultFileName)
                            End If
                        End If
                    End If
                Next

            End If


            Try
                ' The temp folder is deleted after a successful import, and a failure to delete it
                ' is ignored.
                System.IO.Directory.Delete(NewFolder, True)
            Catch ex As Exception

            End Try

            Return True

        Catch ex As Exception
            Try
                If Not String.IsNullOrEmpty(NewFolder) AndAlso System.IO.Directory.Exists(NewFolder) Then System.IO.Directory.Delete(NewFolder, True)
            Catch
            End Try
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Unzips into a new temp folder and returns the base names of the top-level .dtb files, which
    ''' are the names ImportCustomTableSettings accepts as ImportTableName. The folder is deleted
    ''' before returning, and exceptions are rethrown.
    ''' </summary>
    Shared Function GetCustomTableNamesFromSettingsZip(ByVal HostFramework As ActFramework, _
                                                  ByVal PreferenceFolderShared As String, _
                                                  ByVal ZipFilePathAndName As String, _
                                                  ByVal Password As String) As ArrayList
        Dim NewFolder As String

        Try


            NewFolder = System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"

            System.IO.Directory.CreateDirectory(NewFolder)
            Dim DirectoryInfo As New System.IO.DirectoryInfo(NewFolder)
            Dim ArrayListTableNames As New ArrayList

            Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, NewFolder, Password, False)
            For Each FileInfo In DirectoryInfo.GetFiles("*.dtb")
                Dim lSkip As Boolean = False
                ' Files whose path contains GALLANEX_RELATION_ENTITY_NAME are left out of the
                ' offered table names.
                If FileInfo.FullName.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                    lSkip = True
                End If
                If lSkip = False Then
                    ArrayListTableNames.Add(Gallanex.Common.Utilities.Computer.JustFileNameNoExt(FileInfo.FullName))
                End If

            Next
            Try
                System.IO.Directory.Delete(NewFolder, True)
            Catch ex As Exception

            End Try

            Return ArrayListTableNames
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns the full paths of top-level files with the given extension, passed without the dot:
    ''' "xml" searches "*.xml". The paths point into the temp folder, so they can be read only when
    ''' LeaveOnDrive is True. Otherwise the folder is deleted before returning; with True it is left
    ''' in place and nothing here removes it.
    ''' </summary>
    Shared Function GetFilesFromSettingsZip(ByVal HostFramework As ActFramework, _
                                                  ByVal PreferenceFolderShared As String, _
                                                  ByVal ZipFilePathAndName As String, _
                                                  ByVal Password As String, ByVal Extension As String, LeaveOnDrive As Boolean) As ArrayList
        Dim NewFolder As String

        Try


            NewFolder = System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"

            System.IO.Directory.CreateDirectory(NewFolder)
            Dim DirectoryInfo As New System.IO.DirectoryInfo(NewFolder)
            Dim ArrayListTableNames As New ArrayList

            Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, NewFolder, Password, False)
            For Each FileInfo In DirectoryInfo.GetFiles("*." & Extension)
                ArrayListTableNames.Add(FileInfo.FullName)


            Next
            Try
                If LeaveOnDrive = False Then
                    System.IO.Directory.Delete(NewFolder, True)
                End If
            Catch ex As Exception

            End Try

            Return ArrayListTableNames
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

    ''' <summary>
    ''' A filter criterion built once from a field and a typed prefix. GetClause returns the same
    ''' text on every call.
    ''' </summary>
    Public Class CustomSubEntitytFilter
        Implements Act.Framework.IFilterCriteria
        Private SQLClause As String

        Friend Sub New(ByVal cf As CustomEntityFieldDescriptor, ByVal Argument As String)
            ' Single quotes are doubled and a % is appended, giving a starts-with match on the
            ' bracketed column: Argument "O'Brien" on column NAME yields [NAME] LIKE 'O''Brien%'.
            SQLClause = "[" & cf.ColumnName & "] LIKE '" & Replace(Argument, "'", "''") & "%'"
        End Sub
        Public Function GetClause() As String Implements IFilterCriteria.GetClause
            Return SQLClause
        End Function


    End Class


    ''' <summary>
    ''' Handler signature for events raised with a CustomEntityItemEventArgs.
    ''' </summary>
    Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As Gallanex.Common.Classes.CustomEntityItemEventArgs)

End Class
