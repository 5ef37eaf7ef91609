' Builds display strings from ACT contacts, groups, companies and opportunities, and packs a
' custom table's settings into a password-protected zip. Each text function first finds a field
' descriptor through the Groups, Companies or Opportunities helpers, trying a data member or
' display name and then fallbacks, and reads each item's value through it. Multi-line output joins
' values with vbCr; otherwise values are joined with " ; ". The text functions log exceptions and
' return Nothing, while the export cleans up its temporary folder and rethrows. The shorter import
' overload only forwards to a longer one.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports System.Data.SqlClient
Imports Gallanex.Common.ImportEngine
Imports System.IO


Partial Public Class CustomSubEntity

#Region " Contact List/Organization List Text Functions "

  ''' <summary>
  ''' Create contact text with following format:
  ''' full name [company]
  ''' </summary>
  ''' <param name="cContact">A contact object</param>
  ''' <returns>string</returns>
  Public Shared Function GetContactText(ByVal cContact As Act.Framework.Contacts.Contact) As String
    ' IIf evaluates both branches, so a Nothing cContact throws on cContact.FullName; the catch
    ' then logs it and returns Nothing.
    Try
      Dim lsText As String = String.Empty
      ' lsText is still empty here, so the leading IIf always yields "" and no separator is added.
      ' With FullName "Ann Lee" and Company Nothing, the result is "Ann Lee []".
      lsText = IIf(lsText = String.Empty, "", " ; ") + _
        IIf(cContact.FullName Is Nothing = True, "", cContact.FullName) + _
        " [" + IIf(cContact.Company Is Nothing = True, "", cContact.Company) + "]"
      Return lsText
    Catch ex As Exception
      ' Callers get Nothing rather than an exception and must handle that case.
      LogError.Write(ex, "GetContactText")
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Create group list text 
  ''' </summary>
  ''' <param name="HostFramework">The ACT application framework</param>
  ''' <param name="cGroupList">A group list object</param>
  ''' <returns>string</returns>
  Public Shared Function GetGroupListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal lMultiLine As Boolean) _
      As String
    ' A Nothing cGroupList returns an empty string, not Nothing.
    Try
      Dim lsText As String = String.Empty
      If cGroupList Is Nothing = False Then
        Dim clsGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
        ' Looks up the name field by its data member first, then falls back to the display name
        ' "Group Name".
        clsGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
        If clsGroupFieldDescriptor Is Nothing = True Then _
          clsGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
        If clsGroupFieldDescriptor Is Nothing = False Then
          For Each clsGrp As Act.Framework.Groups.Group In cGroupList
            ' Every value is appended, including empty ones, and the separator depends only on
            ' whether lsText is still empty. Values "", "A", "" give "A ; " in single-line mode.
            If lMultiLine = True Then
              lsText = lsText + IIf(lsText = String.Empty, "", vbCr) + _
              clsGroupFieldDescriptor.GetValue(clsGrp)
            Else
              lsText = lsText + IIf(lsText = String.Empty, "", " ; ") + _
              clsGroupFieldDescriptor.GetValue(clsGrp)
            End If
          Next
        Else
          ' The missing-field message is returned as ordinary text, not as Nothing.
          lsText = "TBL_GROUP.NAME field is missing"
        End If
      End If

      Return lsText
    Catch ex As Exception
      LogError.Write(ex, "GetGroupListText")
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Create group list text 
  ''' </summary>
  ''' <param name="HostFramework">The ACT application framework</param>
  ''' <param name="cGroupList">A group list object</param>
  ''' <returns>string</returns>
  Public Shared Function GetGroupListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal lMultiLine As Boolean, ByVal sGroupsDisplayType As String, ByVal sGroupsDisplayOrder As String) _
      As String
    ' In this overload a Nothing cGroupList skips the block and reaches Return Nothing, where the
    ' shorter overload returns "".
    Try
      If cGroupList Is Nothing = False Then
        Dim lsText As String = String.Empty
        Dim clsGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
        ' The caller's sGroupsDisplayOrder is tried first as a display name, then the data member,
        ' then "Group Name".
        clsGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, sGroupsDisplayOrder)
        If clsGroupFieldDescriptor Is Nothing = True Then _
          clsGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
        If clsGroupFieldDescriptor Is Nothing = True Then _
          clsGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
        If clsGroupFieldDescriptor Is Nothing = False Then
          Dim lsGroupText As String
          For Each clsGroup As Act.Framework.Groups.Group In cGroupList
            lsGroupText = String.Empty
            lsGroupText = clsGroupFieldDescriptor.GetValue(clsGroup)

            ' Empty values are skipped once text exists, but the first value is taken even if
            ' empty. Values "", "A", "", "B" give "A ; B". lMultiLine has no effect here, so
            ' output is always " ; "-joined.
            If lsText = String.Empty Then
              lsText = lsGroupText
            Else
              If lsGroupText <> String.Empty Then
                lsText += " ; " + lsGroupText
              End If
            End If
          Next
          Return lsText
        Else
          Return "TBL_GROUP.NAME field is missing"
        End If
      End If
    Catch ex As Exception
      ' After logging, control falls through to the final Return Nothing.
      LogError.Write(ex, "GetGroupText:Sorted")
    End Try

    ' Reached both for a Nothing list and after any exception.
    Return Nothing
  End Function

  ''' <summary>
  ''' Create group text with the group name
  ''' </summary>
  ''' <param name="HostFramework">The ACT application framework</param>
  ''' <param name="cGroup">A group object</param>
  ''' <returns>string</returns>
  Public Shared Function GetGroupText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroup As Act.Framework.Groups.Group) As String

    ' There is no Nothing check on the descriptor. If both lookups fail, GetValue throws and the
    ' catch returns Nothing instead of a missing-field message.
    Try
      Dim lsText As String = String.Empty
      Dim clsGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
      clsGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
      If clsGroupFieldDescriptor Is Nothing = True Then _
        clsGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
      lsText = clsGroupFieldDescriptor.GetValue(cGroup)
      Return lsText
    Catch ex As Exception
      LogError.Write(ex, "GetGroupText")
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Create company list text with the company name
  ''' </summary>
  ''' <param name="HostFramework">The ACT application framework</param>
  ''' <param name="cCompanyList">A company list object</param>
  ''' <returns>string</returns>
  Public Shared Function GetCompanyListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                        ByVal lMultiLine As Boolean) As String
    ' Tries the display name "Company" first, then the data member "TBL_COMPANY.NAME".
    Try
      Dim lsText As String = String.Empty
      Dim clsCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
      clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
      If clsCompanyFieldDescriptor Is Nothing = True Then _
        clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
      If clsCompanyFieldDescriptor Is Nothing = True Then _
        clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
      ' The descriptor is checked before the list. A missing field gives the message even when
      ' cCompanyList is Nothing, and a found field with a Nothing list gives "".
      If clsCompanyFieldDescriptor Is Nothing = False Then
        If cCompanyList Is Nothing = False Then
          For Each clsCompany As Act.Framework.Companies.Company In cCompanyList
            If lMultiLine = True Then
              ' As with groups, empty company values are still appended with a separator whenever
              ' text already exists.
              lsText = lsText + IIf(lsText = String.Empty, "", vbCr) + _
              clsCompanyFieldDescriptor.GetValue(clsCompany)
            Else
              lsText = lsText + IIf(lsText = String.Empty, "", " ; ") + _
              clsCompanyFieldDescriptor.GetValue(clsCompany)
            End If
          Next
        End If
      Else
        ' The message text differs slightly from the group one: it has no word "field".
        lsText = "TBL_COMPANY.NAME is missing"
      End If
      Return lsText
    Catch ex As Exception
      LogError.Write(ex, "GetCompanyListText")
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Create company list text with the company name
  ''' </summary>
  ''' <param name="HostFramework">The ACT application framework</param>
  ''' <param name="cCompanyList">A company list object</param>
  ''' <returns>string</returns>
  Public Shared Function GetCompanyListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                        ByVal lMultiLine As Boolean, ByVal sCompaniesDisplayType As String, _
                                        ByVal sCompaniesDisplayOrder As String) As String
    ' A Nothing list returns Nothing. Lookup order is the caller's display name, then
    ' "TBL_COMPANY.NAME", then "Company".
    Try
      If cCompanyList Is Nothing = False Then
        Dim lsText As String = String.Empty
        Dim clsCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
        clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, sCompaniesDisplayOrder)
        If clsCompanyFieldDescriptor Is Nothing = True Then _
          clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
        If clsCompanyFieldDescriptor Is Nothing = True Then _
          clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
        If clsCompanyFieldDescriptor Is Nothing = False Then

          Dim lsCompanyText As String
          For Each clsCompany As Act.Framework.Companies.Company In cCompanyList
            lsCompanyText = String.Empty
            lsCompanyText = clsCompanyFieldDescriptor.GetValue(clsCompany)
            ' Same skip rule as the group overload: "", "X", "", "Y" gives "X ; Y", and lMultiLine
            ' is not applied.
            If lsText = String.Empty Then
              lsText = lsCompanyText
            Else
              If lsCompanyText <> String.Empty Then
                lsText += " ; " + lsCompanyText
              End If
            End If
          Next
        Else
          lsText = "TBL_COMPANY.NAME is missing"
        End If
        Return lsText
      End If
    Catch ex As Exception
      ' Logs, then falls through to Return Nothing.
      LogError.Write(ex, "GetGroupListText:Sorted")
    End Try

    Return Nothing
  End Function

  ''' <summary>
  ''' Take Company object and extract company name
  ''' </summary>
  ''' <param name="HostFramework">The ACT application framework</param>
  ''' <param name="cCompany">A Company object</param>
  ''' <returns>Company name as string</returns>
  Public Shared Function GetCompanyText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompany As Act.Framework.Companies.Company) As String
    ' This single-company version tries the data member first and the display name second, the
    ' reverse of GetCompanyListText.
    Try
      Dim lsText As String = String.Empty
      Dim clsCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
      clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
      If clsCompanyFieldDescriptor Is Nothing = True Then _
        clsCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
      If clsCompanyFieldDescriptor Is Nothing = False Then
        ' Returns whatever the descriptor yields for cCompany. The missing-field message is used
        ' only when neither lookup finds a descriptor.
        lsText = clsCompanyFieldDescriptor.GetValue(cCompany)
      Else
        lsText = "TBL_COMPANY.NAME is missing"
      End If
      Return lsText
    Catch ex As Exception
      LogError.Write(ex, "GetCompanyText")
      Return Nothing
    End Try
  End Function

#End Region

#Region " Opportunity List Text Functions "

  ''' <summary>
  ''' Create opportunity list text with the opportunity name
  ''' </summary>
  ''' <param name="cOpportunityList">A opportunity list object</param>
  ''' <returns>string</returns>
  Public Shared Function GetOpportunityListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                        ByVal lMultiLine As Boolean) As String
    ' Uses a single lookup, GetOpportunityFieldDescriptorByANY, with no fallback; note its
    ' argument order is the name, then the framework. A Nothing list returns "".
    Try
      Dim lsText As String = String.Empty
      If cOpportunityList Is Nothing = False Then
        Dim clsOpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor
        clsOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)
        If clsOpportunityFieldDescriptor Is Nothing = False Then
          For Each clsOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunityList
            ' Empty opportunity values are still appended with a separator, as in the group and
            ' company list functions.
            If lMultiLine = True Then
              lsText = lsText + IIf(lsText = String.Empty, "", vbCr) + _
              clsOpportunityFieldDescriptor.GetValue(clsOpportunity)
            Else
              lsText = lsText + IIf(lsText = String.Empty, "", " ; ") + _
              clsOpportunityFieldDescriptor.GetValue(clsOpportunity)
            End If

          Next
        Else
          lsText = "TBL_OPPORTUNITY.NAME field is missing"
        End If
      End If
      Return lsText
    Catch ex As Exception
      LogError.Write(ex, "GetOpportunityListText")
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Create Opportunity list text with the Opportunity name
  ''' </summary>
  ''' <param name="cOpportunityList">A Opportunity list object</param>
  ''' <returns>string</returns>
  Public Shared Function GetOpportunityListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                        ByVal lMultiLine As Boolean, ByVal sOpportunityDisplayType As String, _
                                        ByVal sOpportunityDisplayOrder As String) As String
    ' A Nothing list returns Nothing. The field named by sOpportunityDisplayOrder is resolved as a
    ' MutableEntityFieldDescriptor, so any field of that kind can be displayed, not only the name.
    Try
      If cOpportunityList Is Nothing = False Then
        Dim lsText As String = String.Empty
        Dim clsOpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        clsOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOpportunityDisplayOrder)
        If clsOpportunityFieldDescriptor Is Nothing = False Then

          Dim lsOpportunityText As String
          For Each clsOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunityList
            lsOpportunityText = String.Empty
            lsOpportunityText = clsOpportunityFieldDescriptor.GetValue(clsOpportunity)
            ' The first value is kept even if empty, later empty values are dropped, and output is
            ' always " ; "-joined.
            If lsText = String.Empty Then
              lsText = lsOpportunityText
            Else
              If lsOpportunityText <> String.Empty Then
                lsText += " ; " + lsOpportunityText
              End If
            End If
          Next
        Else
          ' The message names TBL_OPPORTUNITY.NAME even though the lookup used
          ' sOpportunityDisplayOrder.
          lsText = "TBL_OPPORTUNITY.NAME field is missing"
        End If
        Return lsText
      End If
    Catch ex As Exception
      ' Logs, then falls through to Return Nothing.
      LogError.Write(ex, "GetOpportunityListText:Sorted")
    End Try

    Return Nothing
  End Function

  ''' <summary>
  ''' Take Opportunity object and extract Opportunity name
  ''' </summary>
  ''' <param name="cOpportunity">A Opportunity object</param>
  ''' <returns>Opportunity name as string</returns>
  Public Shared Function GetOpportunityText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
    ' There is no descriptor check. If the lookup yields Nothing, GetValue throws and the catch
    ' returns Nothing.
    Try
      Dim lsText As String = String.Empty
      Dim clsOpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor
      clsOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY("TBL_OPPORTUNITY.NAME", HostFramework)
      lsText = clsOpportunityFieldDescriptor.GetValue(cOpportunity)
      Return lsText
    Catch ex As Exception
      LogError.Write(ex, "GetOpportunityText")
      Return Nothing
    End Try
  End Function

#End Region

#Region " Export/Import table settings "

  ''' <summary>
  ''' For each named custom entity, gathers the selected setting files into a fresh temporary
  ''' folder, zips that folder with Password into ZipFilePathAndName, and deletes the folder. It
  ''' returns the zip utility's result, or rethrows after cleanup on any error.
  ''' </summary>
  Public Shared Function ExportCustomTableSettings(ByVal HostFramework As Act.Framework.ActFramework, ByVal aryEntityNames As ArrayList, ByVal PreferenceFolderShared As String, ByVal ZipFilePathAndName As String, ByVal Password As String, _
                                                    ByVal fileTypeDTB As Boolean, ByVal fileTypeDLY As Boolean, ByVal fileTypeLAY As Boolean, _
                                                    ByVal fileTypeRULE As Boolean, ByVal fileTypeMATH As Boolean, _
                                                   ByVal fileTypeDOC As Boolean, ByVal fileTypeRTF As Boolean, ByVal fileTypeTPL As Boolean, ByVal fileTypeTOOL As Boolean, ByVal fileTypePICKLISTS As Boolean) As Boolean
    ' The folder lives under the temp path and is named from a random file name. The trailing
    ' backslash lets later lines build paths by plain concatenation.
    Dim sFolder As String = System.IO.Path.GetTempPath & Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"
    Try
      System.IO.Directory.CreateDirectory(sFolder)
      If fileTypePICKLISTS = True Then
        System.IO.Directory.CreateDirectory(sFolder + "picklists\")
      End If
      Dim sEntityName As String = String.Empty
      ' If the same entity name appears twice, a second File.Copy to an existing target throws,
      ' which aborts the whole export. Files written by WriteXml are simply overwritten.
      For Each oEntityName As String In aryEntityNames
        sEntityName = oEntityName.ToString()
        Dim oEntity As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
        Dim oEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing


        ' If the descriptor lookup yields Nothing, oEntity.Name throws and the outer catch handles
        ' it.
        oEntity = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
        oEntityManager = GetEntityManager(HostFramework, oEntity.Name)
        ' The .DTB file is the entity's schema DataSet written with its XML schema, so it can be
        ' read back with the same columns.
        If fileTypeDTB = True Then
          Dim m_oDataSet As New System.Data.DataSet()
          m_oDataSet = DataSchema.PopulateSchemaFromCustomEntity(HostFramework, oEntityManager, oEntity)
          ' Clears the FieldDescriptor column in every row so that WriteXml writes only the plain
          ' schema values and no framework descriptor objects.
          For Each oDataRow As DataRow In m_oDataSet.Tables(0).Rows
            oDataRow("FieldDescriptor") = Nothing
          Next
          m_oDataSet.WriteXml(sFolder + oEntity.Name + ".DTB", XmlWriteMode.WriteSchema)
          m_oDataSet = Nothing
          ' Picklists are exported only when the DTB option is also on, because this block sits
          ' inside the DTB branch.
          If fileTypePICKLISTS = True Then
            For Each od As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In oEntityManager.GetCustomEntityFieldDescriptors
              ' Picklists are keyed by field descriptor. Fields without a picklist are skipped,
              ' and each found list becomes a two-column Description/Value table.
              If HostFramework.PickLists.GetPickLists.Item(od) Is Nothing = False Then
                Dim dataTable As New System.Data.DataTable("PickListItems")
                dataTable.Columns.Add(New System.Data.DataColumn("Description", Type.GetType("System.String")))
                dataTable.Columns.Add(New System.Data.DataColumn("Value", Type.GetType("System.Object")))
                dataTable.AcceptChanges()
                For Each pickListItem As Act.Framework.PickLists.PickListItem In HostFramework.PickLists.GetPickLists.Item(od).Items
                  dataTable.Rows.Add(pickListItem.Description, pickListItem.Value)
                Next
                ' Slashes in picklist names become "__" so a name cannot create subfolders. For
                ' example, "Region/Area" is written as "Region__Area.xml".
                dataTable.WriteXml(sFolder + "PickLists\" + HostFramework.PickLists.GetPickLists.Item(od).Name.Replace("/", "__").Replace("\", "__") + ".xml")
              End If
            Next
          End If
        End If

        ' The entity's .JPG is copied whenever it exists, regardless of the file-type flags.
        ' PreferenceFolderShared must end with a path separator because it is concatenated
        ' directly.
        If System.IO.File.Exists(PreferenceFolderShared + oEntity.Name + ".JPG") = True Then
          System.IO.File.Copy(PreferenceFolderShared + oEntity.Name + ".JPG", sFolder + oEntity.Name + ".JPG")
        End If

        Dim di As New System.IO.DirectoryInfo(PreferenceFolderShared)
        ' Only files named after the entity are considered. The checks upper-case both sides, so
        ' matching is case-insensitive; for example, "Orders.colorrules.xml" counts as a rule
        ' file.
        For Each fileInDirectory As System.IO.FileInfo In di.GetFiles(oEntity.Name + ".*")
          ' The DLY option also covers .ATTACHEDLIST files.
          If (fileTypeDLY = True And fileInDirectory.Extension.ToUpper = ".DLY") Or _
          (fileTypeDLY = True And fileInDirectory.Extension.ToUpper = ".ATTACHEDLIST") Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If

          If fileTypeLAY = True And fileInDirectory.Extension.ToUpper = ".LAYOUT" Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If

          ' Rule, math and toolbar files are matched by a name suffix contained in the file name,
          ' not by extension, since all of them end in .XML.
          If fileTypeRULE = True And fileInDirectory.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If

          If fileTypeMATH = True And fileInDirectory.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If

          If fileTypeDOC = True And fileInDirectory.Extension.ToUpper = ".DOC" Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If


          If fileTypeRTF = True And fileInDirectory.Extension.ToUpper = ".RTF" Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If

          If fileTypeTPL = True And fileInDirectory.Extension.ToUpper = ".TPL" Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If

          ' One flag covers both toolbar files. ".TOOLBARTOP.XML" does not contain ".TOOLBAR.XML",
          ' so each toolbar file is copied only once.
          If fileTypeTOOL = True And fileInDirectory.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If
          If fileTypeTOOL = True And fileInDirectory.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then
            System.IO.File.Copy(fileInDirectory.FullName, sFolder + fileInDirectory.Name)
          End If
        Next


        ' A subfolder named after the entity is copied whole, with overwrite, whatever flags are
        ' set.
        If System.IO.Directory.Exists(PreferenceFolderShared + oEntity.Name) Then
          My.Computer.FileSystem.CopyDirectory(PreferenceFolderShared + oEntity.Name, sFolder + oEntity.Name, True)
        End If
      Next

      ' The whole temporary folder is zipped, including the picklists subfolder and copied entity
      ' subfolders.
      Dim lOK As Boolean = Zip.ZipUtil.ZipFiles(sFolder, ZipFilePathAndName, Password)
      ' Deletion errors are swallowed so that a leftover temp file cannot change the returned zip
      ' result.
      Try
        System.IO.Directory.Delete(sFolder, True)
      Catch ex As Exception

      End Try
      Return lOK

    Catch ex As Exception
      ' On any failure the temporary folder is removed if present, and the exception then goes to
      ' the caller, unlike the text functions, which log and return Nothing.
      Try
        If System.IO.Directory.Exists(sFolder) Then System.IO.Directory.Delete(sFolder, True)
      Catch
      End Try
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Forwards every argument unchanged to the longer overload, supplying NewTableName in two
  ''' consecutive name positions.
  ''' </summary>
  Public Shared Function ImportCustomTableSettings(ByVal HostFramework As Act.Framework.ActFramework, ByVal ImportTableName As String, ByVal NewTableName As String, ByVal NewTableDescription As String, _
                                                   ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity, ByVal IsNewTable As Boolean, _
                                                   ByVal PreferenceFolderShared As String, ByVal ZipFilePathAndName As String, ByVal Password As String, _
                                                   ByVal fileTypeDTB As Boolean, ByVal fileTypeDLY As Boolean, ByVal fileTypeLAY As Boolean, _
                                                   ByVal fileTypeRULE As Boolean, ByVal fileTypeMATH As Boolean, _
                                                   ByVal fileTypeDOC As Boolean, ByVal fileTypeRTF As Boolean, ByVal fileTypeTPL As Boolean, ByVal fileTypeTOOL As Boolean, _
                                                   ByVal fileTypePICKLISTS As Boolean, ByVal Overwrite As Boolean) As Boolean
    Return ImportCustomTableSettings(HostFramework, ImportTableName, NewTableName, NewTableName, NewTableDescription, parentEntities, IsNewTable, _
                                     PreferenceFolderShared, ZipFilePathAndName, Password, fileTypeDTB, fileTypeDLY, fileTypeLAY, _
                                     fileTypeRULE, fileTypeMATH, fileTypeDOC, fileTypeRTF, fileTypeTPL, fileTypeTOOL, fileTypePICKLISTS, Overwrite)
  End Function

#End Region

End Class
