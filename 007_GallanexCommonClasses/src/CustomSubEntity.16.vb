' Builds display text for lists of groups, companies and opportunities, and moves custom table
' settings in and out of password-protected zip archives. The text helpers resolve a field
' descriptor, trying other names when a lookup fails, read its value from each entity and join the
' values with separators. Export writes each table's schema as a .DTB XML file into a random temp
' folder, copies the matching preference files beside it, zips the folder and deletes it. Import
' and the two listing helpers unzip into their own temp folder. Import then creates or updates the
' table from the .DTB schema and copies the selected files back under the target table name.
Imports Act.Shared
Imports System.Collections.Generic
Imports System.Data
Imports System.Text.RegularExpressions

Imports Act.Framework
Imports Act.Framework.Core

Imports Act.Shared.Collections
Imports Act.Framework.Core.MutableEntities
Imports Act.Framework.MutableEntities


Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Clients
Imports Act.Framework.Attendees
Imports Act.Framework.Flows


Imports System.Linq.Expressions
Imports System.Collections

Imports Microsoft.VisualBasic

Imports Gallanex.Common.Classes.ACTGallanex
Imports Gallanex.Common.Utilities


Partial Class CustomSubEntity

#Region "Custom Table Display Text"
  ''' <summary>
  ''' Joins one chosen field of every group in the list into a single line. The descriptor is looked
  ''' up first by the display name passed in sGroupsDisplayOrder, then by the data member
  ''' TBL_GROUP.NAME, then by the display name Group Name. A Nothing list, or any exception (which
  ''' is logged), yields Nothing. If no descriptor resolves, a fixed message string is returned in
  ''' place of data.
  ''' </summary>
  Public Shared Function GetGroupListText(ByVal HostFramework As ActFramework, _
                                          ByVal cGroupList As GroupList, _
                                          ByVal lMultiLine As Boolean, _
                                          ByVal sGroupsDisplayType As String, _
                                          ByVal sGroupsDisplayOrder As String) As String
    Try

      If cGroupList IsNot Nothing Then

        Dim sGroupListText As String = String.Empty
        Dim cPrefGroupFieldDescriptor As GroupFieldDescriptor
        'get the pref group field descriptor
        cPrefGroupFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, sGroupsDisplayOrder)
        ' Each fallback runs only when the previous lookup returned Nothing, so a preferred field
        ' that was found is never replaced.
        If cPrefGroupFieldDescriptor Is Nothing Then
          'If pref field is not found then return the name field
          cPrefGroupFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
        End If

        If cPrefGroupFieldDescriptor Is Nothing Then
          'If pref field is not found then return the group name field
          cPrefGroupFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
        End If

        ' The descriptor is resolved once before the loop and reused for every group.
        If cPrefGroupFieldDescriptor IsNot Nothing Then


          For Each cGroup As Group In cGroupList

            Dim sValue As String = String.Empty
            sValue = cPrefGroupFieldDescriptor.GetValue(cGroup)
            ' The first value is taken as is, even when empty. So a leading empty value leaves the
            ' text empty, and the next value is assigned without a separator. Later empty values
            ' are dropped. Example: values "", "A", "", "B" give "A ; B".
            If sGroupListText = String.Empty Then
              sGroupListText = sValue
            Else
              If sValue <> String.Empty Then
                sGroupListText = sGroupListText & " ; " & sValue
              End If
            End If

          Next
          Return sGroupListText
        Else
          ' A missing field is reported in the returned text itself, so callers get a non-Nothing
          ' string in this case as well.
          Return "TBL_GROUP.NAME field is missing"
        End If

      End If


    Catch ex As Exception
      LogError.Write(ex, "GetGroupText:Sorted")
    End Try
    ' Reached when the list is Nothing or after an exception has been logged.
    Return Nothing

  End Function

  ''' <summary>
  ''' Returns the group's name field, trying the data member TBL_GROUP.NAME before the display name
  ''' Group Name. Any exception is logged and Nothing is returned. There is no missing-field message
  ''' here, unlike the list overload.
  ''' </summary>
  Public Shared Function GetGroupText(ByVal HostFramework As ActFramework, ByVal cGroup As Group) As String

    Try

      Dim sGroupText As String = String.Empty

      Dim cGroupFieldDescriptor As GroupFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
      If cGroupFieldDescriptor Is Nothing Then
        cGroupFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
      End If

      sGroupText = cGroupFieldDescriptor.GetValue(cGroup)

      Return sGroupText

    Catch ex As Exception
      LogError.Write(ex, "GetGroupText")
      Return Nothing
    End Try

  End Function


  ''' <summary>
  ''' Joins each company's name, separated by a carriage return when lMultiLine is set and by " ; "
  ''' otherwise. A Nothing list gives an empty string, not Nothing. Unlike the five-parameter
  ''' overload, empty values still get a separator once the text is non-empty: values "A", "", "B"
  ''' give "A ;  ; B", while a leading empty value adds no separator.
  ''' </summary>
  Public Shared Function GetCompanyListText(ByVal HostFramework As ActFramework,
                                            ByVal cCompanyList As CompanyList,
                                            ByVal lMultiLine As Boolean) As String
    Try
      Dim sCompanyName As String = String.Empty
      ' Lookup order is the display name Company first, then the data member TBL_COMPANY.NAME.
      Dim cCompanyFieldDescriptor As CompanyFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")

      If (cCompanyFieldDescriptor Is Nothing) Then
        cCompanyFieldDescriptor = GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
      End If

      If (cCompanyFieldDescriptor Is Nothing) Then
        cCompanyFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
      End If

      If (cCompanyFieldDescriptor IsNot Nothing) Then
        If Not cCompanyList Is Nothing Then
          For Each cCompany As Company In cCompanyList

            If lMultiLine Then
              ' The separator is added only once the accumulated text is non-empty. IIf evaluates
              ' both branches, but both are plain literals here.
              sCompanyName = sCompanyName + IIf(sCompanyName = String.Empty, "", vbCr) + cCompanyFieldDescriptor.GetValue(cCompany)
            Else
              sCompanyName = sCompanyName + IIf(sCompanyName = String.Empty, "", " ; ") + cCompanyFieldDescriptor.GetValue(cCompany)
            End If

          Next
        End If
      Else
        ' With no descriptor the message becomes the returned text, whether or not the list was
        ' Nothing.
        sCompanyName = "TBL_COMPANY.NAME is missing"
      End If

      Return sCompanyName
    Catch ex As Exception
      LogError.Write(ex, "GetCompanyListText")
      Return Nothing
    End Try
  End Function
  ''' <summary>
  ''' Follows the same rules as the sorted group overload. The field is looked up by the display
  ''' name in sCompaniesDisplayOrder, then TBL_COMPANY.NAME, then the display name Company. The
  ''' first value is taken as is, later empty values are skipped, and " ; " is the separator. A
  ''' Nothing list or a logged exception yields Nothing.
  ''' </summary>
  Public Shared Function GetCompanyListText(ByVal HostFramework As ActFramework,
                                            ByVal cCompanyList As CompanyList,
                                            ByVal lMultiLine As Boolean,
                                            ByVal sCompaniesDisplayType As String,
                                            ByVal sCompaniesDisplayOrder As String) As String

    Try

      If cCompanyList IsNot Nothing Then

        Dim sCompanyListText As String = String.Empty
        Dim cPrefCompanyFieldDescriptor As CompanyFieldDescriptor
        'get the pref Company field descriptor
        cPrefCompanyFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, sCompaniesDisplayOrder)
        If cPrefCompanyFieldDescriptor Is Nothing Then
          'If pref field is not found then return the name field
          cPrefCompanyFieldDescriptor = GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
        End If

        If cPrefCompanyFieldDescriptor Is Nothing Then
          'If pref field is not found then return the Company name field
          cPrefCompanyFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
        End If

        ' Only this branch walks the list; the loop returns the joined text directly from inside
        ' the Try.
        If cPrefCompanyFieldDescriptor IsNot Nothing Then


          For Each cCompany As Company In cCompanyList

            Dim sValue As String = String.Empty
            sValue = cPrefCompanyFieldDescriptor.GetValue(cCompany)
            If sCompanyListText = String.Empty Then
              sCompanyListText = sValue
            Else
              If sValue <> String.Empty Then
                sCompanyListText = sCompanyListText & " ; " & sValue
              End If
            End If

          Next
          Return sCompanyListText
        Else
          Return "TBL_COMPANY.NAME is missing"
        End If


      End If


    Catch ex As Exception
      LogError.Write(ex, "GetGroupListText:Sorted")
    End Try
    ' Reached for a Nothing list or after an exception has been logged.
    Return Nothing


  End Function

  ''' <summary>
  ''' Returns one company's name. The data member is tried first, then the display name Company, and
  ''' if neither resolves the missing-field message is returned. Exceptions are logged and give
  ''' Nothing.
  ''' </summary>
  Public Shared Function GetCompanyText(ByVal HostFramework As ActFramework, ByVal cCompany As Company) As String
    Try

      Dim sCompanyText As String = String.Empty

      Dim cCompanyFieldDescriptor As CompanyFieldDescriptor = GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
      If cCompanyFieldDescriptor Is Nothing Then
        cCompanyFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
      End If
      If cCompanyFieldDescriptor IsNot Nothing Then
        sCompanyText = cCompanyFieldDescriptor.GetValue(cCompany)
      Else
        sCompanyText = "TBL_COMPANY.NAME is missing"
      End If
      Return sCompanyText

    Catch ex As Exception
      LogError.Write(ex, "GetCompanyText")
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Joins each opportunity's name, found through GetOpportunityFieldDescriptorByANY, which here
  ''' takes the field name before the framework. Separators follow the same rules as the
  ''' three-parameter company overload. A Nothing list gives an empty string, and a missing
  ''' descriptor gives the message text.
  ''' </summary>
  Public Shared Function GetOpportunityListText(ByVal HostFramework As ActFramework,
                                                ByVal cOpportunityList As OpportunityList,
                                                ByVal lMultiLine As Boolean) As String
    Try
      Dim sOpportunityName As String = String.Empty

      If Not cOpportunityList Is Nothing Then
        ' The descriptor is looked up only when a list is present, so a Nothing list never
        ' produces the missing-field message.
        Dim cOpportunityFieldDescriptor As OpportunityFieldDescriptor = GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)
        If cOpportunityFieldDescriptor IsNot Nothing Then
          For Each cOpportunity As Opportunity In cOpportunityList
            If lMultiLine Then
              sOpportunityName = sOpportunityName + IIf(sOpportunityName = String.Empty, "", vbCr) + cOpportunityFieldDescriptor.GetValue(cOpportunity)
            Else
              sOpportunityName = sOpportunityName + IIf(sOpportunityName = String.Empty, "", " ; ") + cOpportunityFieldDescriptor.GetValue(cOpportunity)
            End If
          Next
        Else
          sOpportunityName = "TBL_OPPORTUNITY.NAME field is missing"
        End If
      End If


      Return sOpportunityName
    Catch ex As Exception
      LogError.Write(ex, "GetOpportunityListText")
      Return Nothing
    End Try
  End Function
  ''' <summary>
  ''' The preferred field is resolved only through GetOpportunityFieldDescriptorByANYMutable with
  ''' the display-order name, with no further fallback. If that lookup returns Nothing, the fixed
  ''' message is returned. Joining skips later empty values, as in the other sorted overloads. A
  ''' Nothing list or a logged exception yields Nothing.
  ''' </summary>
  Public Shared Function GetOpportunityListText(ByVal HostFramework As ActFramework, _
                                                ByVal cOpportunityList As OpportunityList, _
                                                ByVal lMultiLine As Boolean, _
                                                ByVal sOpportunityDisplayType As String, _
                                                ByVal sOpportunityDisplayOrder As String) As String

    Try

      If cOpportunityList IsNot Nothing Then

        Dim sOpportunityListText As String = String.Empty
        Dim cPrefOpportunityFieldDescriptor As MutableEntityFieldDescriptor
        'get the pref Opportunity field descriptor
        cPrefOpportunityFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOpportunityDisplayOrder)

        If cPrefOpportunityFieldDescriptor IsNot Nothing Then


          For Each cOpportunity As Opportunity In cOpportunityList

            Dim sValue As String = String.Empty
            sValue = cPrefOpportunityFieldDescriptor.GetValue(cOpportunity)
            If sOpportunityListText = String.Empty Then
              sOpportunityListText = sValue
            Else
              If sValue <> String.Empty Then
                sOpportunityListText = sOpportunityListText & " ; " & sValue
              End If
            End If

          Next
          Return sOpportunityListText
        Else
          Return "TBL_OPPORTUNITY.NAME field is missing"
        End If

      End If


    Catch ex As Exception
      LogError.Write(ex, "GetOpportunityListText:Sorted")
    End Try
    Return Nothing


  End Function



  ''' <summary>
  ''' Reads the opportunity name through the same TBL_OPPORTUNITY.NAME lookup as the list overload.
  ''' Any exception is logged and Nothing is returned. Unlike GetCompanyText, there is no
  ''' missing-field message.
  ''' </summary>
  Public Shared Function GetOpportunityText(ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity) As String
    Try

      Dim sOpportunityText As String = String.Empty

      Dim cOpportunityFieldDescriptor As OpportunityFieldDescriptor = GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)

      sOpportunityText = cOpportunityFieldDescriptor.GetValue(cOpportunity)

      Return sOpportunityText

    Catch ex As Exception
      LogError.Write(ex, "GetOpportunityText")
      Return Nothing
    End Try
  End Function


#End Region

#Region "Export to Zip Custom Table Settings"

  ''' <summary>
  ''' Resolves each name in aryEntityNames to its custom entity descriptor and manager, then stages
  ''' its settings in a new temp folder. The schema goes in as &lt;name&gt;.DTB when fileTypeDTB is
  ''' set, along with any files in PreferenceFolderShared named &lt;name&gt;.* that match the
  ''' enabled types. The folder is zipped with Password to ZipFilePathAndName, and the result of
  ''' ZipFiles is returned. Any exception stops the export before zipping, removes the temp folder
  ''' and is rethrown.
  ''' </summary>
  Public Shared Function ExportCustomTableSettings(ByVal HostFramework As ActFramework, ByVal aryEntityNames As ArrayList, ByVal PreferenceFolderShared As String,
                                                   ByVal ZipFilePathAndName As String, ByVal Password As String,
                                                   ByVal fileTypeDTB As Boolean, ByVal fileTypeDLY As Boolean, ByVal fileTypeLAY As Boolean, ByVal fileTypeRULE As Boolean,
                                                   ByVal fileTypeMATH As Boolean, ByVal fileTypeDOC As Boolean, ByVal fileTypeTPL As Boolean, ByVal fileTypeTOOL As Boolean) As Boolean

    'Make a temp dir
    Dim strTempFolder As String =
        System.IO.Path.GetTempPath() + JustFileNameNoExt(System.IO.Path.GetRandomFileName()) & "\"
    Try

      ' The random name's extension is dropped and a trailing backslash is kept, so file names are
      ' appended by plain concatenation throughout.
      System.IO.Directory.CreateDirectory(strTempFolder)

      Dim strCustomTableName As String = String.Empty
      For Each strEntityName As String In aryEntityNames
        strCustomTableName = strEntityName.ToString
        'Copy files with that base name to folder
        Dim cEntityDesc As CustomEntityDescriptor = Nothing
        Dim cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

        cEntityDesc = HostFramework.CustomEntities.GetCustomEntityDescriptor(strCustomTableName)
        ' The manager is looked up by the descriptor's Name, so all file names below use the
        ' framework's spelling rather than the caller's.
        cEntityManager = GetEntityManager(HostFramework, cEntityDesc.Name)


        'Save table as seperate file
        If fileTypeDTB = True Then
          Dim fieldsDataSet As New DataSet
          fieldsDataSet = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, cEntityManager, cEntityDesc)

          'This sets each field descriptor value to nothing for each row so they get stripped out, it saves a ton of time really.
          For Each row As DataRow In fieldsDataSet.Tables(0).Rows
            row.Item("FieldDescriptor") = Nothing
          Next
          ' The column must be cleared before this write. WriteSchema embeds the schema in the
          ' XML, so the import side can load the file without a separate schema.
          fieldsDataSet.WriteXml(strTempFolder & cEntityDesc.Name & ".DTB", XmlWriteMode.WriteSchema)
          fieldsDataSet = Nothing
        End If

        Dim oDirectoryInfo As New System.IO.DirectoryInfo(PreferenceFolderShared)
        ' Files are matched by base name plus any suffix, so T.DLY and T.ColorRules.XML both
        ' qualify for a table T. The checks below then filter by the enabled types. The DLY flag
        ' also takes .ATTACHEDLIST files, and the TOOL flag takes both toolbar files. Comparisons
        ' are upper-cased, so letter case in file names does not matter.
        For Each cFile As System.IO.FileInfo In oDirectoryInfo.GetFiles(cEntityDesc.Name + ".*")

          If fileTypeDLY And cFile.Extension.ToUpper = ".DLY" Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If

          If fileTypeDLY And cFile.Extension.ToUpper = ".ATTACHEDLIST" Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If

          If fileTypeLAY And cFile.Extension.ToUpper = ".LAYOUT" Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If

          ' Multi-part suffixes such as .ColorRules.XML are matched with Contains on the whole
          ' name, because Extension returns only the last part (.XML).
          If fileTypeRULE And cFile.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If

          If fileTypeMATH And cFile.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If


          If fileTypeDOC And cFile.Extension.ToUpper = ".DOC" Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If

          If fileTypeTPL And cFile.Extension.ToUpper = ".TPL" Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If

          If fileTypeTOOL And cFile.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If

          If fileTypeTOOL And cFile.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then
            System.IO.File.Copy(cFile.FullName, strTempFolder & cFile.Name)
          End If


        Next


      Next

      'ZIP UP the files
      Dim OK As Boolean
      ' The whole folder is zipped, so every staged file, the .DTB outputs included, goes into one
      ' archive.
      OK = Zip.ZipUtil.ZipFiles(strTempFolder, ZipFilePathAndName, Password)

      Try
        ' A cleanup failure is ignored so that it cannot change the zip result.
        System.IO.Directory.Delete(strTempFolder, True)
      Catch ex As Exception
      End Try

      Return OK

    Catch ex As Exception
      Try
        ' Cleanup on the failure path is best effort, and the caught exception is rethrown
        ' afterwards.
        If System.IO.Directory.Exists(strTempFolder) Then System.IO.Directory.Delete(strTempFolder, True)
      Catch
      End Try
      Throw ex
    End Try

  End Function

#End Region

#Region "Import from Zip Custom Table Settings"

  Public Shared Function ImportCustomTableSettings(ByVal HostFramework As ActFramework, _
                                                   ByVal ImportTableName As String, _
                                                   ByVal NewTableName As String, _
                                                   ByVal NewTableDescription As String, _
                                                   ByVal parentEntities As ParentEntity, _
                                                   ByVal IsNewTable As Boolean, _
                                                   ByVal PreferenceFolderShared As String,
                                                   ByVal ZipFilePathAndName As String, ByVal Password As String,
                                                   ByVal fileTypeDTB As Boolean, ByVal fileTypeDLY As Boolean, ByVal fileTypeLAY As Boolean, ByVal fileTypeRULE As Boolean,
                                                   ByVal fileTypeMATH As Boolean, ByVal fileTypeDOC As Boolean, ByVal fileTypeTPL As Boolean, ByVal fileTypeTOOL As Boolean,
                                                   ByVal Overwrite As Boolean) As Boolean
    ' Passes NewTableName as both the table name and its display name.
    Return ImportCustomTableSettings(HostFramework, ImportTableName, NewTableName, NewTableName, NewTableDescription, parentEntities, IsNewTable, PreferenceFolderShared, ZipFilePathAndName, Password, fileTypeDTB, fileTypeDLY, fileTypeLAY, fileTypeRULE, fileTypeMATH, fileTypeDOC, fileTypeTPL, fileTypeTOOL, Overwrite)
  End Function

  ''' <summary>
  ''' Unzips to a fresh temp folder, picks the .DTB whose base name equals ImportTableName ignoring
  ''' case, and loads its schema. For a new table, the entity is created from that schema with the
  ''' given names, parents and description. For an existing table, the schema is applied only when
  ''' fileTypeDTB is set. Selected files are then copied to PreferenceFolderShared, renamed for the
  ''' target table. Returns True on success; any exception removes the temp folder and is rethrown.
  ''' </summary>
  Public Shared Function ImportCustomTableSettings(ByVal HostFramework As ActFramework,
                                                   ByVal ImportTableName As String,
                                                   ByVal NewTableName As String,
                                                   ByVal NewTableDisplayName As String,
                                                   ByVal NewTableDescription As String,
                                                   ByVal parentEntities As ParentEntity,
                                                   ByVal IsNewTable As Boolean,
                                                   ByVal PreferenceFolderShared As String,
                                                   ByVal ZipFilePathAndName As String, ByVal Password As String,
                                                   ByVal fileTypeDTB As Boolean, ByVal fileTypeDLY As Boolean, ByVal fileTypeLAY As Boolean, ByVal fileTypeRULE As Boolean,
                                                   ByVal fileTypeMATH As Boolean, ByVal fileTypeDOC As Boolean, ByVal fileTypeTPL As Boolean, ByVal fileTypeTOOL As Boolean,
                                                   ByVal Overwrite As Boolean) As Boolean


    'Unzip to a directory
    Dim strTempFolder As String = System.IO.Path.GetTempPath() + JustFileNameNoExt(System.IO.Path.GetRandomFileName()) & "\"
    Try

      System.IO.Directory.CreateDirectory(strTempFolder)
      Dim diStempFolder As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strTempFolder)

      Dim strOldTableDtbName As String = String.Empty


      'unzip files 
      Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, strTempFolder, Password, False)

      'get all DTB files in the folder default.dtb, valuesone.dtb, time zones.dtb etc
      Dim strDtbFileName As String = String.Empty
      ' Only the first matching .DTB is used. The match compares upper-cased base names, so "t"
      ' selects T.DTB.
      For Each filedtbstart As System.IO.FileInfo In diStempFolder.GetFiles("*.dtb")
        If ImportTableName.ToUpper = JustFileNameNoExt(filedtbstart.FullName).ToUpper Then
          strDtbFileName = filedtbstart.FullName
          Exit For 'Found the correct dtb file
        End If
      Next

      If strDtbFileName = String.Empty Then
        ' Nothing has been created or copied yet at this point, so a wrong name leaves the tables
        ' and preference folder untouched.
        Throw New Exception(ImportTableName & " was not found in the zip file.")
      End If


      'for the time the dtb file name is the baseline for all other file stuff
      strOldTableDtbName = JustFileNameNoExt(strDtbFileName)

      Dim dsSchema As DataSet
      ' The Schema table of this dataset drives both table creation and update.
      dsSchema = DataSchema.PopulateDataSetfromTemplate("Projects", strDtbFileName)

      Dim cEntityDesc As CustomEntityDescriptor
      If IsNewTable = True Then
        'Create New table if new is checked
        cEntityDesc = NewSubEntity(HostFramework, NewTableName, NewTableDisplayName, parentEntities, True, NewTableDescription, dsSchema.Tables("Schema"))
      Else
        If fileTypeDTB Then
          'Update table (fields at least) if old (overwrite) is checked
          cEntityDesc = UpdatedSubEntity(HostFramework, NewTableName, NewTableDisplayName, parentEntities, True, String.Empty, dsSchema.Tables("Schema"))
        End If
        ' For an existing table the descriptor is always fetched by NewTableName, whether or not
        ' the update ran, because the copy step needs its Name.
        cEntityDesc = HostFramework.CustomEntities.GetCustomEntityDescriptor(NewTableName)
      End If


      'copy files
      For Each oFile As System.IO.FileInfo In diStempFolder.GetFiles(strOldTableDtbName & ".*")

        Dim sFromFile As String
        Dim sToFile As String

        sFromFile = oFile.FullName
        ' The target keeps everything from the first dot onward and swaps in the new base name:
        ' importing T.ColorRules.XML into table U gives U.ColorRules.XML. PreferenceFolderShared
        ' is concatenated as is, so it must end with a path separator.
        sToFile = PreferenceFolderShared & cEntityDesc.Name & oFile.Name.Substring(oFile.Name.IndexOf("."))


        Dim lCopy As Boolean = False

        If fileTypeDLY And oFile.Extension.ToUpper = ".DLY" Then
          lCopy = True
        End If

        If fileTypeDLY And oFile.Extension.ToUpper = ".ATTACHEDLIST" Then
          lCopy = True
        End If

        If fileTypeLAY And oFile.Extension.ToUpper = ".LAYOUT" Then
          lCopy = True
        End If

        If fileTypeRULE And oFile.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then
          lCopy = True
        End If

        If fileTypeMATH And oFile.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then
          lCopy = True
        End If

        If fileTypeDOC And oFile.Extension.ToUpper = ".DOC" Then
          lCopy = True
        End If

        If fileTypeTPL And oFile.Extension.ToUpper = ".TPL" Then
          lCopy = True
        End If


        If fileTypeTOOL And oFile.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then
          lCopy = True
        End If

        If fileTypeTOOL And oFile.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then
          lCopy = True
        End If

        If lCopy = True Then
          ' An existing target is replaced only when Overwrite is set. Otherwise it is left as is,
          ' and the file is skipped without error.
          If System.IO.File.Exists(sToFile) Then
            If Overwrite Then
              System.IO.File.Copy(sFromFile, sToFile, True)
            End If
          Else
            System.IO.File.Copy(sFromFile, sToFile)
          End If
        End If

      Next

      Try
        System.IO.Directory.Delete(strTempFolder, True)
      Catch ex As Exception
      End Try

      ' True is returned even when no file passed the type filters.
      Return True
    Catch ex As Exception
      Try
        If System.IO.Directory.Exists(strTempFolder) Then System.IO.Directory.Delete(strTempFolder, True)
      Catch
      End Try
      Throw ex
    End Try

  End Function

#End Region

#Region "Get Custom Table List and Get Named files From Zip File"

  ''' <summary>
  ''' Lists the table names available in a settings zip: the base name of every .DTB file in it.
  ''' Names whose upper-cased full temp path contains ACTData.GALLANEX_RELATION_ENTITY_NAME are left
  ''' out. Exceptions are rethrown.
  ''' </summary>
  Public Shared Function GetCustomTableNamesFromSettingsZip(ByVal HostFramework As ActFramework, _
                                                            ByVal PreferenceFolderShared As String,
                                                            ByVal ZipFilePathAndName As String, ByVal Password As String) As ArrayList
    Try

      'Unzip to a directory
      Dim strTempFolder As String = System.IO.Path.GetTempPath() + JustFileNameNoExt(System.IO.Path.GetRandomFileName()) & "\"
      System.IO.Directory.CreateDirectory(strTempFolder)
      Dim diStempFolder As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strTempFolder)

      Dim arySettingsTables As New ArrayList

      'unzip files 
      Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, strTempFolder, Password, False)

      'get all DTB files in the dir
      For Each filedtbstart As System.IO.FileInfo In diStempFolder.GetFiles("*.dtb")

        Dim lBypass As Boolean = False
        ' The upper-cased path is searched, so this matches only where the constant appears there
        ' in upper case.
        If filedtbstart.FullName.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
          lBypass = True
        End If

        If lBypass = False Then
          arySettingsTables.Add(JustFileNameNoExt(filedtbstart.FullName))
        End If

      Next


      Try
        System.IO.Directory.Delete(strTempFolder, True)
      Catch ex As Exception
      End Try

      ' The names keep the spelling used in the zip and can be passed as ImportTableName, since
      ' that match ignores case.
      Return arySettingsTables
    Catch ex As Exception
      Throw ex
    End Try

  End Function

  ''' <summary>
  ''' Unzips the archive and returns the full paths of files whose extension equals Extension, which
  ''' is given without the dot. The paths point into the temp folder. When LeaveOnDrive is False,
  ''' the folder is deleted before returning and the paths no longer exist on disk. With
  ''' LeaveOnDrive True, the caller owns those files and their cleanup.
  ''' </summary>
  Public Shared Function GetFilesFromSettingsZip(ByVal HostFramework As ActFramework, _
                                                 ByVal PreferenceFolderShared As String,
                                                                 ByVal ZipFilePathAndName As String, ByVal Password As String, _
                                                                 ByVal Extension As String, _
                                                                 ByVal LeaveOnDrive As Boolean) As ArrayList
    Try

      'Unzip to a directory
      Dim strTempFolder As String = System.IO.Path.GetTempPath() + JustFileNameNoExt(System.IO.Path.GetRandomFileName()) & "\"
      System.IO.Directory.CreateDirectory(strTempFolder)
      Dim diStempFolder As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strTempFolder)

      Dim aryFiles As New ArrayList

      'unzip files 
      Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, strTempFolder, Password, False)

      'get all files with the given extension in the dir
      For Each file As System.IO.FileInfo In diStempFolder.GetFiles("*." & Extension)
        ' Full paths are stored rather than names, so callers can open the files directly while
        ' they remain on disk.
        aryFiles.Add(file.FullName)
      Next

      Try
        ' A failed delete is ignored, leaving the folder behind without affecting the returned
        ' list.
        If LeaveOnDrive = False Then
          System.IO.Directory.Delete(strTempFolder, True)
        End If

      Catch ex As Exception
      End Try

      Return aryFiles
    Catch ex As Exception
      Throw ex
    End Try

  End Function

#End Region

End Class
