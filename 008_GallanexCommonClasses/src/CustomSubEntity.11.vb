Option Explicit On
Option Strict Off


Imports Act.Framework.ActFramework
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Janus.Windows.GridEX.GridEXSortKey
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity

#Region "Public Shared Methods"

  ''' -----------------------------------------------------------------------------
  ''' <summary>Get the specified CusomSubEntity list from ACT! for a Contact List.</summary>
  ''' <param name="EntityManager">The Act! Entity Manager</param>
  ''' <param name="cContact">The contact object or null</param>  
  ''' <param name="SortCriteria">The sort criteria</param>
  ''' <param name="FilterCriteria">The filter criteria</param>
  ''' <returns>The custom entity list</returns> 
  ''' -----------------------------------------------------------------------------
  Overloads Public Shared Function GetEntityList(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cContact As Contact, ByVal SortCriteria As SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As CustomEntityList(Of CustomSubEntityGallanex)

    Try

      Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex)
      cEntityList = Nothing

      If Not cContact Is Nothing Then
        ' ParentEntity is a flag set. The And keeps only the Contact bit, so the test passes
        ' whenever contacts are an allowed parent, whatever other parents are also allowed.
        If (EntityManager.ManagedEntity.ParentEntity And CustomEntityManager(Of CustomSubEntityGallanex).CustomEntityParentAttachment.Contact) = CustomEntityManager(Of CustomSubEntityGallanex).CustomEntityParentAttachment.Contact Then
          cEntityList = EntityManager.GetCustomSubEntities(cContact, SortCriteria, FilterCriteria)
        Else
          ' A sub-entity that cannot attach to contacts gives Nothing, not an empty list, and no
          ' descriptors are added.
          Return cEntityList
        End If
      Else
        ' With no contact, every record of the sub-entity is returned, not only those of one
        ' parent.
        cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If

      ' The returned list carries the manager's field descriptors.
      For Each cDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
        cEntityList.FieldDescriptors.Add(cDescriptor)
      Next

      Return cEntityList

    Catch ex As Exception
      Throw ex
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Get the specified CusomSubEntity list from ACT! for a contact list</summary>
  ''' <param name="EntityManager">The Act! Entity Manager</param>
  ''' <param name="cContactList">The contact list or null</param>  
  ''' <param name="SortCriteria">The sort criteria</param>
  ''' <param name="FilterCriteria">The filter criteria</param>
  ''' <returns>The custom entity list</returns> 
  ''' -----------------------------------------------------------------------------
  Overloads Public Shared Function GetEntityList(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cContactList As ContactList, ByVal SortCriteria As SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As CustomEntityList(Of CustomSubEntityGallanex)

    Try

      Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex)
      cEntityList = Nothing

      If Not cContactList Is Nothing Then
        cEntityList = Nothing
        Return cEntityList
      Else
        cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If

      For Each cDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
        cEntityList.FieldDescriptors.Add(cDescriptor)
      Next


      Return cEntityList

    Catch ex As Exception
      Throw ex
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Get the specified CusomSubEntity list from ACT! </summary>
  ''' <param name="EntityManager">The Act! Entity Manager</param>
  ''' <param name="cCompany">The company object or null</param>  
  ''' <param name="SortCriteria">The sort criteria</param>
  ''' <param name="FilterCriteria">The filter criteria</param>
  ''' <returns>The custom entity list</returns> 
  ''' -----------------------------------------------------------------------------
  Overloads Public Shared Function GetEntityList(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cCompany As Company, ByVal SortCriteria As SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As CustomEntityList(Of CustomSubEntityGallanex)

    Try

      Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex)
      cEntityList = Nothing

      If Not cCompany Is Nothing Then
        ' Same flag test as the contact overload, on the Company bit. A failed test returns
        ' Nothing.
        If (EntityManager.ManagedEntity.ParentEntity And CustomEntityManager(Of CustomSubEntityGallanex).CustomEntityParentAttachment.Company) = CustomEntityManager(Of CustomSubEntityGallanex).CustomEntityParentAttachment.Company Then
          cEntityList = EntityManager.GetCustomSubEntities(cCompany, SortCriteria, FilterCriteria)
        Else
          Return cEntityList
        End If

      Else
        ' With no company, every record of the sub-entity is returned.
        cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If


      For Each cDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
        cEntityList.FieldDescriptors.Add(cDescriptor)
      Next

      Return cEntityList

    Catch ex As Exception
      Throw ex
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Get the specified CusomSubEntity list from ACT! </summary>
  ''' <param name="EntityManager">The Act! Entity Manager</param>
  ''' <param name="cGroup">The group object or null</param>  
  ''' <param name="SortCriteria">The sort criteria</param>
  ''' <param name="FilterCriteria">The filter criteria</param>
  ''' <returns>The custom entity list</returns> 
  ''' -----------------------------------------------------------------------------
  Overloads Public Shared Function GetEntityList(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cGroup As Group, ByVal SortCriteria As SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As CustomEntityList(Of CustomSubEntityGallanex)

    Try

      Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex)
      cEntityList = Nothing

      If Not cGroup Is Nothing Then
        ' Same flag test as the contact overload, on the Group bit. A failed test returns Nothing.
        If (EntityManager.ManagedEntity.ParentEntity And CustomEntityManager(Of CustomSubEntityGallanex).CustomEntityParentAttachment.Group) = CustomEntityManager(Of CustomSubEntityGallanex).CustomEntityParentAttachment.Group Then
          cEntityList = EntityManager.GetCustomSubEntities(cGroup, SortCriteria, FilterCriteria)
        Else
          Return cEntityList
        End If
      Else
        ' With no group, every record of the sub-entity is returned.
        cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If

      For Each cDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
        cEntityList.FieldDescriptors.Add(cDescriptor)
      Next

      Return cEntityList

    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>Get the specified CusomSubEntity list from ACT! </summary>
  ''' <param name="EntityManager">The Act! Entity Manager</param>
  ''' <param name="cOpportunity">The opportunity object or null</param>  
  ''' <param name="SortCriteria">The sort criteria</param>
  ''' <param name="FilterCriteria">The filter criteria</param>
  ''' <returns>The custom entity list</returns> 
  ''' -----------------------------------------------------------------------------
  Overloads Public Shared Function GetEntityList(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cOpportunity As Opportunity, ByVal SortCriteria As SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As CustomEntityList(Of CustomSubEntityGallanex)

    Try

      Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex)
      cEntityList = Nothing

      If Not cOpportunity Is Nothing Then
        ' SortCriteria is not passed on and no attachment test is made. A Nothing opportunity
        ' gives Nothing rather than all records.
        cEntityList = EntityManager.GetCustomSubEntities(cOpportunity, Nothing, FilterCriteria)
        For Each cDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
          cEntityList.FieldDescriptors.Add(cDescriptor)
        Next

      Else
        cEntityList = Nothing
      End If

      Return cEntityList

    Catch ex As Exception
      Throw ex
    End Try

  End Function

  ''' ---------------------------------------------------------------------------------------------
  ''' <summary>
  ''' Get a sort criteria array for the CustomSubEntity from the arraylist passed in. This is 
  ''' not always the same as the field name in SQL.
  ''' </summary>
  ''' <param name="alSortKeys">The sort keys ( GridExSortKeys )</param>
  ''' <param name="manager">The custom sub-entity manager</param>
  ''' <returns>The sort criteria.</returns>
  ''' ---------------------------------------------------------------------------------------------
  Public Shared Function GetSortCriteriaFromArrayList(ByVal alSortKeys As ArrayList, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As SortCriteria()

    ' Define an array to handle the sorting
    Dim cSort(0 To alSortKeys.Count - 1) As SortCriteria

    ' Every failure path returns Nothing, never a partial array.
    Try

      If alSortKeys.Count = 0 Then
        Return Nothing
      End If

      ' Loop through the sorting columns from the listview we have stored in the Arraylist
      For i As Integer = 0 To alSortKeys.Count - 1

        ' Define the sort criteria, retrieve the key values from the ALSortKeys array list
        Dim cSortKey As Janus.Windows.GridEX.GridEXSortKey = CType(alSortKeys.Item(i), GridEXSortKey)

        Dim cSortCol As Janus.Windows.GridEX.GridEXColumn = CType(cSortKey.Column, Janus.Windows.GridEX.GridEXColumn)

        ' Column keys are expected as "alias.column". For example, "REFERRAL.ID" splits into alias
        ' "REFERRAL" and column "ID". A key with no "." gives the whole key for both.
        If Not cSortCol.Key Is Nothing Then

          ' Get the alias and column from the column key
          Dim sAlias As String = If(cSortCol.Key.IndexOf(".") < 0, cSortCol.Key, cSortCol.Key.Substring(0, cSortCol.Key.IndexOf(".")))
          Dim sColumn As String = cSortCol.Key.Substring(cSortCol.Key.IndexOf(".") + 1)

          ' Look for the descriptor by alias
          Dim fieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = _
            GetFieldDescriptorByAlias(sAlias, sColumn, manager)
          ' Four lookups are tried in turn and the first match wins: alias plus column, the whole
          ' key as an alias, alias plus column by column name, then the whole key as a column
          ' name.
          If fieldDescriptor Is Nothing Then
            ' Look for the descriptor by alias only
            fieldDescriptor = GetFieldDescriptorByAlias(cSortCol.Key, manager)
          End If

          If fieldDescriptor Is Nothing Then
            ' Look for the descriptor by column name
            fieldDescriptor = GetFieldDescriptorByColumnName(sAlias, sColumn, manager)
          End If
          If fieldDescriptor Is Nothing Then
            ' Look for the descriptor by column name only
            fieldDescriptor = GetFieldDescriptorByColumnName(cSortCol.Key, manager)
          End If

          If Not fieldDescriptor Is Nothing Then

            Dim cSortCriteria As SortCriteria
            ' Any sort order other than Ascending, including none, sorts descending.
            If cSortKey.SortOrder = SortOrder.Ascending Then
              cSortCriteria = New SortCriteria(fieldDescriptor, ListSortDirection.Ascending)
            Else
              cSortCriteria = New SortCriteria(fieldDescriptor, ListSortDirection.Descending)
            End If

            If cSort Is Nothing Then
              Dim cNewSort(0 To 0) As SortCriteria
              cNewSort(0) = New SortCriteria(fieldDescriptor, CInt(IIf(cSortKey.SortOrder = SortOrder.Ascending, 0, 1)))
              cSort = cNewSort
            Else
              ' Slot i follows the key's position in alSortKeys, so the first key is the primary
              ' sort.
              cSort(i) = cSortCriteria
            End If

          Else
            ' One unresolved column discards every criterion. The method then returns Nothing
            ' rather than a partial sort.
            cSort = Nothing
            Exit For
          End If

        Else
          cSort = Nothing
          Exit For
        End If

      Next i
      If cSort(0) Is Nothing Then cSort = Nothing

      Return cSort

    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  ''' ---------------------------------------------------------------------------------------------
  ''' <summary>
  ''' Get a sort criteria array for the Entity selected in the Act command center. This is 
  ''' not always the same as the field name in SQL.
  ''' </summary>
  ''' <param name="cFieldNames">An array of field aliasses</param>
  ''' <param name="cEntityManager">The Entity manager</param>
  ''' <param name="cSortDirection">The listsortdirection (enum)</param>
  ''' <returns>The sort criteria.</returns>
  ''' <remarks>
  ''' To resolve sort criteria problems with Act and xxxxGridEx. 
  ''' Where they do not have the replicated table names or the values just do not work 
  ''' ie. REFERRAL.ID instead of FirmID
  ''' </remarks>
  ''' ---------------------------------------------------------------------------------------------
  Public Shared Function GetSortCriteriaFromACTFields(ByVal cFieldNames() As String, ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cSortDirection As ListSortDirection) As SortCriteria()

    ' Each name is tried as an alias and as a column name in the order below. A name that resolves
    ' to nothing makes the result Nothing, and so does an empty array.
    Try
      Dim cSort(0) As SortCriteria
      Dim iCounter As Integer = 0

      For Each sFieldName As String In cFieldNames

        Dim fieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(sFieldName, sFieldName, cEntityManager)

        If fieldDescriptor Is Nothing Then
          ' Look for the descriptor by alias
          fieldDescriptor = GetFieldDescriptorByAlias(sFieldName, cEntityManager)
        End If

        If fieldDescriptor Is Nothing Then
          ' Look for the descriptor by column name
          fieldDescriptor = GetFieldDescriptorByColumnName(sFieldName, sFieldName, cEntityManager)
        End If
        If fieldDescriptor Is Nothing Then
          ' Look for the descriptor by column name only
          fieldDescriptor = GetFieldDescriptorByColumnName(sFieldName, cEntityManager)
        End If

        If Not fieldDescriptor Is Nothing Then

          ' [mainattributeid] in xpats grid will return as a string but it is type Contact 
          ' in act! entity arrays. This sometimes causes a cast exception.
          If CType(fieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.Contact Then
            fieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager) ' to order by 
          End If

          ' If CREATEDATE itself cannot be found, the whole result becomes Nothing.
          If Not fieldDescriptor Is Nothing Then

            If CType(fieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.Contact Then
              fieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", cEntityManager) ' to order by 
            End If

            Dim cSortCriteria As New SortCriteria(fieldDescriptor, cSortDirection)

            If cSort Is Nothing Then
              Dim cNewSort(0 To 0) As SortCriteria
              cNewSort(0) = New SortCriteria(fieldDescriptor, cSortDirection)
              cSort = cNewSort
            Else
              ' The array starts with one slot and grows by one per resolved name. For ["A","B"]
              ' it ends as two criteria in that order, sharing one direction.
              If iCounter > cSort.GetUpperBound(0) Then ReDim Preserve cSort(iCounter)
              cSort(iCounter) = cSortCriteria
              iCounter = iCounter + 1
            End If

          Else
            cSort = Nothing
            Exit For
          End If

        Else
          cSort = Nothing
          Exit For
        End If

      Next
      If cSort(0) Is Nothing Then cSort = Nothing

      Return cSort

    Catch ex As Exception
      Return Nothing
    End Try

  End Function


  ''' ---------------------------------------------------------------------------------------------
  ''' <summary>
  ''' Get a sort criteria array for the Entity selected defined in the GridEx. 
  ''' </summary>
  ''' <param name="mGrid">The GridEx that defines the list sort order.</param>
  ''' <returns>The sort criteria.</returns>
  ''' <remarks>
  ''' To resolve sort criteria problems with Act and xxxxGridEx. 
  ''' Where they do not have the replicated table names or the values just do not work 
  ''' ie. REFERRAL.ID instead of FirmID
  ''' </remarks>
  ''' ---------------------------------------------------------------------------------------------
  Public Shared Function GetSortCriteriaFromGridEx(ByVal mGrid As Janus.Windows.GridEX.GridEX, _
  ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As SortCriteria()

    Try
      ' A grid with no root table or no sort keys gives Nothing, which leaves the natural order.
      If mGrid.RootTable Is Nothing Then Return Nothing

      ' Define an array to handle the sorting
      Dim cSort(0 To mGrid.RootTable.SortKeys.Count - 1) As SortCriteria

      ' Leave the natural sort order
      If mGrid.RootTable.SortKeys.Count = 0 Then Return Nothing

      ' Loop through the sorting columns of the grid
      For Each cSortKey As GridEXSortKey In mGrid.RootTable.SortKeys


        If Not cSortKey.Column.Key Is Nothing Then

          Dim fieldDescriptor As CustomEntityFieldDescriptor = Nothing
          If fieldDescriptor Is Nothing Then
            ' Look for the descriptor by any name
            fieldDescriptor = GetFieldDescriptorByANY(cSortKey.Column.SortKey.Column, EntityManager)
          End If


          If fieldDescriptor Is Nothing Then
            ' Look for the descriptor by any name again
            fieldDescriptor = GetFieldDescriptorByANY(cSortKey.Column.SortKey.Column, EntityManager)
          End If

          If Not fieldDescriptor Is Nothing Then

            ' [mainattributeid] in xpats grid will return as a string but it is type Contact 
            ' in act! entity arrays. This sometimes causes a cast exception.
            If CType(fieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.Contact _
            Or CType(fieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.String Then
              ' Contact and String typed fields both end up here. A grid sorted on any text column
              ' is therefore ordered by CREATEDATE instead.
              fieldDescriptor = GetFieldDescriptorByColumnName("CREATEDATE", EntityManager) ' to order by 
            End If

            Dim cSortCriteria As SortCriteria
            If cSortKey.SortOrder = SortOrder.Ascending Then
              cSortCriteria = New SortCriteria(fieldDescriptor, ListSortDirection.Ascending)
            Else
              cSortCriteria = New SortCriteria(fieldDescriptor, ListSortDirection.Descending)
            End If

            If cSort Is Nothing Then
              Dim cNewSort(0 To 0) As SortCriteria
              cNewSort(0) = New SortCriteria(fieldDescriptor, CInt(IIf(cSortKey.SortOrder = SortOrder.Ascending, 0, 1)))
              cSort = cNewSort
            Else
              ' Each criterion is stored at its sort key's Index, so the grid's first sort key
              ' stays the primary sort.
              cSort(cSortKey.Index) = cSortCriteria
            End If

          Else
            cSort = Nothing
            Exit For
          End If

        Else
          cSort = Nothing
          Exit For
        End If

      Next
      ' cSort is already Nothing after an unresolved column, hence the check before indexing.
      If Not cSort Is Nothing AndAlso cSort(0) Is Nothing Then
        cSort = Nothing
      End If
      Return cSort


    Catch ex As Exception
      ' Errors are logged here and Nothing is returned. The other sort builders return Nothing
      ' without logging.
      LogError.Write(ex, "GetSortCriteriaFromGridEx")
    End Try
    Return Nothing


  End Function

#End Region

#Region "Contacts"


  ''' -----------------------------------------------------------------------------
  ''' <summary>Get Formated Contacts Name/Company for all contacts (all multiple).  </summary>
  ''' <param name="cContactList">The contact list</param>  
  ''' <param name="lMultiLine">Display on seperate lines</param>  
  ''' <returns>String containing lines Seperated by Return on new lines or NoTHing</returns> 
  ''' -----------------------------------------------------------------------------
  Overloads Public Shared Function GetContactListText(ByVal cContactList As ContactList, _
  ByVal lMultiLine As Boolean) As String


    ' A Nothing list gives an empty string, while an exception gives Nothing, so the two cases can
    ' be told apart.
    Try
      Dim sNames As String = String.Empty
      If Not cContactList Is Nothing Then
        For Each oContact As Contact In cContactList
          If lMultiLine Then
            ' Lines are joined by Chr(13) alone, with no line feed. Every entry carries brackets
            ' even without a company, for example "Bob []".
            sNames = sNames & _
            IIf(sNames = String.Empty, "", Chr(13)) & _
            IIf(oContact.FullName Is Nothing, "", oContact.FullName) & _
            " [" & IIf(oContact.Company Is Nothing, "", oContact.Company) & "]"
          Else
            ' Example with two contacts: "Ann [Acme] ; Bob []".
            sNames = sNames & _
            IIf(sNames = String.Empty, "", " ; ") & _
            IIf(oContact.FullName Is Nothing, "", oContact.FullName) & _
            " [" & IIf(oContact.Company Is Nothing, "", oContact.Company) & "]"
          End If

        Next
      End If
      Return sNames

    Catch ex As Exception
      LogError.Write(ex, "GetContactText")
      Return Nothing

    End Try

  End Function

  ''' <summary>Get Formated Contacts Name/Company for all contacts (all multiple) and sorted. sContactsDisplayType can be "Contacts First Then Users" or "Contacts Only ( No users )" or "Users First Then Contacts" or "Users Only ( No Contacts )".  </summary>
  ''' <param name="cContactList">The contact list</param>  
  ''' <param name="lMultiLine">Display on seperate lines</param>  
  ''' <param name="sContactsDisplayType">Contacts and Users or "Contacts First Then Users" or "Contacts Only ( No users )" or "Users First Then Contacts" or "Users Only ( No Contacts )".  </param>  
  ''' <param name="sContactsDisplayOrder">contacts display order</param>  
  ''' <returns>String containing the names seperated by " ; "</returns> 
  Overloads Public Shared Function GetContactListText(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal lMultiLine As Boolean, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As String

    Try
      If Not cContactList Is Nothing Then
        Dim sNames As String = String.Empty
        ' The text follows the order of the refetched list, not the order of cContactList.
        Dim cConCopy As Act.Framework.Contacts.ContactList = ContactsListAttachedREOrder(HostFramework, cContactList, lMultiLine, sContactsDisplayType, sContactsDisplayOrder)


        For Each cCon As Contact In cConCopy

          Dim sText As String = String.Empty
          ' Display type comparisons ignore case, and an empty type uses the default format.
          ' Unlike the first overload, the brackets are left out when Company is Nothing.
          If (sContactsDisplayType.ToString.ToUpper = "Contacts and Users ( ACT! default)".ToString.ToUpper) Or (sContactsDisplayType = String.Empty) Then

            ' Multiple Addressees
            If 1 <> 0 Then ' lShowCompany
              sText = IIf(cCon.FullName Is Nothing, "", cCon.FullName) _
             & IIf(cCon.Company Is Nothing, "", " [" & cCon.Company & "]")
            Else
              sText = cCon.FullName
            End If

          Else

            Select Case sContactsDisplayType.ToString.ToUpper
              Case "Contacts First Then Users".ToString.ToUpper
                sText = IIf(cCon.FullName Is Nothing, "", cCon.FullName) _
                 & IIf(cCon.Company Is Nothing, "", " [" & cCon.Company & "]")

              Case "Contacts Only ( No users )".ToString.ToUpper
                ' Users leave sText empty here. Empty text is never appended, so no doubled
                ' separator appears.
                If cCon.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                  sText = IIf(cCon.FullName Is Nothing, "", cCon.FullName) _
                   & IIf(cCon.Company Is Nothing, "", " [" & cCon.Company & "]")
                End If

              Case "Users First Then Contacts".ToString.ToUpper
                sText = IIf(cCon.FullName Is Nothing, "", cCon.FullName) _
               & IIf(cCon.Company Is Nothing, "", " [" & cCon.Company & "]")

              Case "Users Only ( No Contacts )".ToString.ToUpper
                ' Contacts leave sText empty here and are skipped in the joined text.
                If cCon.ContactType = Act.Framework.Contacts.ContactType.User Then
                  sText = IIf(cCon.FullName Is Nothing, "", cCon.FullName) _
               & IIf(cCon.Company Is Nothing, "", " [" & cCon.Company & "]")
                End If

              Case Else ' default
                sText = IIf(cCon.FullName Is Nothing, "", cCon.FullName) _
                & IIf(cCon.Company Is Nothing, "", " [" & cCon.Company & "]")

            End Select


          End If

          If sNames = String.Empty Then
            sNames = sText
          Else
            If Not sText = String.Empty Then
              sNames = sNames & " ; " & sText
            End If

          End If

        Next
        Return sNames
      End If
    Catch ex As Exception
      LogError.Write(ex, "MultipleContactNames:Sorted")
    End Try

    Return Nothing

  End Function

  ''' <summary>Return contacts sorted correctly. sContactsDisplayType can be "Contacts First Then Users" or "Contacts Only ( No users )" or "Users First Then Contacts" or "Users Only ( No Contacts )".  </summary>
  ''' <param name="cContactList">The contact list</param>  
  ''' <param name="lMultiLine">Display on seperate lines</param>  
  ''' <param name="sContactsDisplayType">Contacts and Users or "Contacts First Then Users" or "Contacts Only ( No users )" or "Users First Then Contacts" or "Users Only ( No Contacts )".  </param>  
  ''' <param name="sContactsDisplayOrder">contacts display order</param>  
  ''' <returns>The contact list in the requested order</returns>
  Public Shared Function ContactsListAttachedREOrder(ByVal HostFramework As Act.Framework.ActFramework, _
  ByVal cContactList As Act.Framework.Contacts.ContactList, _
  ByVal lMultiLine As Boolean, _
  ByVal sContactsDisplayType As String, _
  ByVal sContactsDisplayOrder As String) As Act.Framework.Contacts.ContactList
    ' Contacts are fetched again by their IDs so the framework can apply the wanted sort.
    Try
      ' Get Id's of contacts in order
      Dim cIDS(0 To cContactList.Count - 1) As System.Guid
      Dim i As Integer = 0
      For Each cCon As Contact In cContactList
        cIDS(i) = cCon.ID
        i += +1
      Next

      Dim cConCopy As Act.Framework.Contacts.ContactList = Nothing


      ' Try to get most efficiently - but not always as hoped!
      Try

        ' Both "first then" types sort on ISUSER first, so contacts and users come out grouped,
        ' then on sContactsDisplayOrder.
        If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Or sContactsDisplayType.ToString.ToUpper = "Users First Then Contacts".ToString.ToUpper Then

          Dim sdContactType As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, "ISUSER")
          Dim sd As New System.ComponentModel.ListSortDirection
          ' Only "Contacts First Then Users", in any case, sorts ISUSER ascending. Every other
          ' type reaching this branch sorts it descending.
          If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then
            sd = ListSortDirection.Ascending
          Else
            sd = ListSortDirection.Descending
          End If


          Dim cSort(0 To 0) As SortCriteria
          cSort(0) = New SortCriteria(sdContactType, sd)
          ReDim Preserve cSort(0 To 1)

          ' sContactsDisplayOrder must name a contact column, and it is always sorted ascending.
          Dim cContactOrderField As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)

          cSort(1) = New SortCriteria(cContactOrderField, ListSortDirection.Ascending)

          Try
            cConCopy = HostFramework.Contacts.GetContactsByID(cSort, cIDS)
          Catch ex As Exception
            ' If the sorted fetch throws, the same IDs are fetched with no sort. A bad order
            ' column costs the ordering but not the contacts.
            cConCopy = HostFramework.Contacts.GetContactsByID(Nothing, cIDS)
          End Try


        Else

          Dim cContactOrderField As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sContactsDisplayOrder)

          Dim cSort(0 To 0) As SortCriteria
          cSort(0) = New SortCriteria(cContactOrderField, ListSortDirection.Ascending)

          Try
            cConCopy = HostFramework.Contacts.GetContactsByID(cSort, cIDS)
          Catch ex As Exception
            cConCopy = HostFramework.Contacts.GetContactsByID(Nothing, cIDS)
          End Try

        End If

      Catch ex As Exception
        ' Any failure while building the sort also falls back to the unsorted fetch.
        cConCopy = HostFramework.Contacts.GetContactsByID(Nothing, cIDS)
      End Try


      Return cConCopy

    Catch ex As Exception
      ' A Nothing list, or a failure of the unsorted fetch itself, ends here and the method
      ' returns Nothing.
      LogError.Write(ex, "ContactsListAttachedREOrder")
    End Try
    Return Nothing

  End Function

#End Region

End Class
