' Fills one grid DataRow for a single custom sub-entity record, and supplies the filter and list
' helpers used to query Act custom entities. The row filler first writes the record's ID column.
' When asked, it then walks the grid's columns: company, group and parent-record columns are
' filled once per column, and contact columns once per linked contact. Last, it copies the
' record's own field values into columns named after the entity and the field. Filters resolve a
' field descriptor by alias, then by any matching string, and return Nothing when no field is
' found. The GetEntityList overloads fetch all records, or those under a contact, company or
' group, and add the manager's field descriptors to every list they return that is not Nothing.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Act.Platform.PlatformInfo
Imports Act.UI
Imports Act.Framework
Imports ACTData = Gallanex.Common.Data
Imports Act.Shared.Collections
Imports Act.UI.UIControlProperty
Imports Gallanex
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.TextUtils
Imports Act.Framework.Database
Imports Gallanex.Common.Toolkit
Imports Gallanex.UIDesigner
Imports Gallanex.Common.Utilities

Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList
Imports twc = Gallanex.Common.Toolkit.TreeListWithColumnsIndicatorToolkit
Imports Act.Shared.SharedConstants
Imports Gallanex.Common.Views
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider
Imports Act.Framework.CustomEntities
Imports Act.Shared.ComponentModel
Imports Gallanex.Common.Data.DatabaseSyncerComponent
Imports Act.Shared
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities.RTF

Partial Public Class CustomSubEntity

  ''' <summary>
  ''' Writes into cRow only those columns its table actually has, so one method serves grids with
  ''' different column sets. RTFBox is the control used to turn RTF field values into plain text.
  ''' sDataMembers is searched as one string, not split into names. Exceptions that the inner blocks
  ''' do not handle leave through the outer handler.
  ''' </summary>
  Public Shared Sub PopulateCustomSubEntityGallanexRowGridEx(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal lShowActColorRules As Boolean, ByVal GridEX As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, ByVal lPullEntitytFields As Boolean, ByVal SubItemFieldsList As Act.Shared.Collections.DataList.DataDescriptorCollection, cEntityManager As CustomEntityManager(Of CustomSubEntityGallanex), RTFBox As RichTextBox)
    Try
      ' Puts the row in edit mode; nothing here calls EndEdit or CancelEdit, so the row is still
      ' in edit mode when this method returns.
      cRow.BeginEdit()

      ' For a managed entity named Project, the column tested is "Project ProjectID"; tables
      ' without that column are left unchanged.
      Dim sTestParentEntityFieldName = cEntityManager.ManagedEntity.Name & " " & cEntityManager.ManagedEntity.Name & "ID"
      If Not cRow.Table.Columns(sTestParentEntityFieldName) Is Nothing Then
        cRow(sTestParentEntityFieldName) = cSubEntityItem.ID
      End If

      If lPullContactFields = True Then
        ' Sorts by contact last name, ascending. The same array is also passed as the sort order
        ' to the parent-record lookup below.
        Dim arrSortCriteria(0) As Act.Shared.Collections.SortCriteria
        arrSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), System.ComponentModel.ListSortDirection.Ascending)

        ' Contacts come back in last-name order, which sets the order of values joined into
        ' contact cells; groups and companies are fetched without sorting.
        Dim cl As Act.Framework.Contacts.ContactList = cSubEntityItem.GetContacts(arrSortCriteria)
        Dim cl2 As Act.Framework.Groups.GroupList = cSubEntityItem.GetGroups(Nothing)
        Dim cl3 As Act.Framework.Companies.CompanyList = cSubEntityItem.GetCompanies(Nothing)
        For Each cCol As Janus.Windows.GridEX.GridEXColumn In GridEX.RootTable.Columns
          ' Parses as (Visible = True) = True, so a column is handled when it is visible or when
          ' its DataMember occurs anywhere in sDataMembers as a substring; a DataMember of "Name"
          ' matches inside "LastName", and an empty DataMember gives IndexOf 0 and is always
          ' included.
          If cCol.Visible = True = True Or sDataMembers.IndexOf(cCol.DataMember) > -1 Then
            ' Declared once per column, so its value carries from one linked contact to the next
            ' within the same column.
            Dim sData As String = String.Empty
            ' Company and group columns are filled once per column from their lists, and so are
            ' parent-record columns. Every other tag is handled once per linked contact.
            Select Case cCol.Tag
              Case ACTData.ACTTableName.TBL_COMPANY.ToString
                CustomSubEntity.PopulateCustomSubEntityGallanexCellCompany(HostFramework, cRow, cCol, cl3)
              Case ACTData.ACTTableName.TBL_GROUP.ToString
                CustomSubEntity.PopulateCustomSubEntityGallanexCellGroup(HostFramework, cRow, cCol, cl2)
              ' Parent-record columns are filled once per column: this reads the ParentEntityID
              ' and ParentEntityName alias fields and copies the parent's values only when the
              ' parent is a different entity from the managed one.
              Case ACTData.ACTTableName.TBL_CUSTOM.ToString
                Dim ParentEntityIDFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(
                      "ParentEntityID", cEntityManager)

                Dim ParentEntityNameFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(
                      "ParentEntityName", cEntityManager)
                ' Both alias fields must resolve; if either is missing, the parent columns are
                ' skipped without a log entry.
                If Not ParentEntityIDFieldDescriptor Is Nothing And Not ParentEntityNameFieldDescriptor Is Nothing Then

                  ' The value is converted implicitly to String; a field with no value stays
                  ' Nothing and skips the whole branch.
                  Dim cParentEntityName As String = ParentEntityNameFieldDescriptor.GetValue(cSubEntityItem)
                  If Not cParentEntityName Is Nothing Then
                    ' When the stored parent name equals the managed entity's own name, nothing is
                    ' looked up.
                    If cEntityManager.ManagedEntity.Name <> cParentEntityName Then
                      Dim cParentEntityDesc As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                      Dim cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                      ' The parent's descriptor is resolved from its name; if none is found, the
                      ' manager stays Nothing and the branch ends quietly.
                      cParentEntityDesc = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework,
                                                                                                        cParentEntityName)
                      If Not cParentEntityDesc Is Nothing Then
                        cParentEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(
                                                                                                    cParentEntityDesc)
                      End If

                      If Not cParentEntityManager Is Nothing Then

                        ' A parent ID with no value gives an empty string, which the Guid
                        ' check below rejects.
                        Dim s_ParentEntityID As String =
                                            Convert.ToString(ParentEntityIDFieldDescriptor.GetValue(cSubEntityItem))
                        ' Holds exactly one filter, the parent's ID.
                        Dim filters_Ch(0) As IFilterCriteria
                        Try
                          ' Text that is not a GUID throws here and is logged by the
                          ' handler below, so the parent columns stay as they were.
                          Dim ParentEntityID = New System.Guid(s_ParentEntityID)
                          ' FilterCriteria returns Nothing when no field resolves from "ID", in
                          ' which case the array passed on holds a single Nothing entry.
                          filters_Ch(0) =
                            Gallanex.Common.Classes.CustomSubEntity.FilterCriteria(cParentEntityManager,
                                                                                "ID",
                                                                                ComparisonFilterCriteria.Operation.Equals,
                                                                                New Guid(s_ParentEntityID))

                          Dim clParent As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                          ' Goes through the timed GetEntityList overload, so a query taking over
                          ' 30 seconds raises a TimeoutException; the handler below logs it, and
                          ' the parent columns keep their earlier values.
                          clParent = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(cParentEntityManager,
                                                                                  arrSortCriteria,
                                                                                  filters_Ch)
                          If Not clParent Is Nothing Then
                            ' The timed GetEntityList has already added this manager's descriptors
                            ' to clParent, and this loop adds the same set again before the fields
                            ' are read.
                            Dim arr_etd_descriptors As CustomEntityFieldDescriptor() = cParentEntityManager.
                                    GetCustomEntityFieldDescriptors()
                            For Each etd_descriptor As CustomEntityFieldDescriptor In arr_etd_descriptors
                              clParent.FieldDescriptors.Add(etd_descriptor)
                            Next
                            For Each cItem As CustomSubEntityGallanex In clParent
                              'check ID 
                              If cItem.ID.ToString = s_ParentEntityID Then
                                For Each cField As CustomEntityFieldDescriptor In clParent.FieldDescriptors
                                  Try
                                    Dim sColumnName As String = Gallanex.Common.Classes.CustomSubEntity.
                                                                      GetColumnNameFromDescriptor(cField)
                                    ' Parent fields whose derived column name is missing from the
                                    ' table are skipped, as are fields with no value.
                                    If Not cRow.Table.Columns(sColumnName) Is Nothing Then
                                      If Not cField.GetValue(cItem) Is Nothing Then
                                        Select Case cField.ACTFieldType
                                          Case FieldDataType.RTFText
                                            ' RTF parent fields are stored as plain text via
                                            ' RTFBox; every other type is copied as returned.
                                            cRow(sColumnName) = RTF.ConvertRTFtoTXT(
                                                                                    cField.GetValue(cItem), RTFBox)
                                          Case Else
                                            cRow(sColumnName) = cField.GetValue(cItem)
                                        End Select
                                      End If
                                    End If
                                  Catch exi As Exception
                                    ' The rethrow lands in the handler of the parent
                                    ' lookup, which logs it; the remaining parent fields
                                    ' are skipped.
                                    Throw
                                  End Try
                                Next
                              End If
                            Next
                          End If
                        Catch ex As Exception
                          ' Logged under this method's name; the grid row keeps whatever was
                          ' already written.
                          Gallanex.Common.Utilities.LogError.Write(ex, "PopulateCustomSubEntityGallanexRowGridEx")
                        End Try
                      End If
                    End If
                  End If
                End If
              Case Else
                ' With no contact list, these columns are not written at all.
                If Not cl Is Nothing Then
                  For Each cContactEntry As Act.Framework.Contacts.Contact In cl
                    ' The tag is tested again for each contact. Continue For below moves on to the
                    ' next contact, so those tags write nothing.
                    Select Case cCol.Tag
                      Case "FLD_CUSTOM"
                      Case "WEB_SERVICE"
                        Try
                          Dim sPostalCode As String = String.Empty
                          sPostalCode = cContactEntry.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                          ' A missing postal code gives "n/a". Otherwise the text is "none" when
                          ' lws_Gallanex is off and stays empty when it is on, which clears the
                          ' cell below.
                          If Not sPostalCode Is Nothing And sPostalCode IsNot String.Empty Then
                            ' Both flag branches are empty apart from the "none" assignment.
                            ' Because sData is shared across contacts, a later contact with a
                            ' postal code keeps the earlier contact's text when lws_Gallanex is
                            ' on.
                            If Activities.lws_Gallanex Then
                            Else
                              sData = "none"
                            End If
                            If Activities.lws_External_ripedev Then
                            End If
                          Else
                            sData = "n/a"
                          End If

                          If sData = String.Empty Then
                            ' Each contact rewrites the same cell, so the last contact in
                            ' last-name order decides what stays.
                            cRow(cCol.DataMember) = DBNull.Value
                          Else
                            Try
                              ' A failed text write is ignored, and the cell keeps its earlier
                              ' value.
                              cRow(cCol.DataMember) = sData
                            Catch ex As Exception
                            End Try
                          End If
                        Catch exi As Exception
                          ' The rethrow goes past the contact loop to the method's outer handler,
                          ' which ends row filling.
                          Throw exi
                        End Try
                      ' Associations, attachments, history, notes, opportunities and products are
                      ' not filled from contacts.
                      Case ACTData.ACTTableName.TBL_ASSOCIATIONS.ToString
                        Continue For
                      Case ACTData.ACTTableName.TBL_ATTACHMENT.ToString
                        Continue For
                      Case ACTData.ACTTableName.TBL_CONTACT.ToString
                        Dim cContactFieldDesc As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                        ' The contact field is found from the column's DataMember; when none
                        ' matches, the column is left untouched.
                        cContactFieldDesc = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, cCol.DataMember)
                        If Not cContactFieldDesc Is Nothing Then

                          ' Binary values are copied raw; the last contact wins, and a failed
                          ' write is ignored.
                          If cContactFieldDesc.ACTFieldType = Act.Framework.Database.FieldDataType.Binary Then
                            Try
                              cRow(cCol.DataMember) = cContactFieldDesc.GetValue(cContactEntry)
                            Catch ex As Exception
                            End Try

                          Else
                            ' Values are joined across contacts with "; ". For three contacts with
                            ' "A", Nothing and "C", the text grows "A", then "A; ", then "A; ; C".
                            ' When the first contact has no value, sData stays empty and no
                            ' separator is added.
                            Dim s_ValueDisp As String = cContactFieldDesc.GetValue(cContactEntry)

                            If Not s_ValueDisp Is Nothing Then
                              sData += IIf(sData = String.Empty, "", "; ") & s_ValueDisp
                            Else
                              sData += IIf(sData = String.Empty, "", "; ") & String.Empty
                            End If

                            Try
                              ' The cell is rewritten after each contact, so it ends holding the
                              ' full joined text. An empty result is stored as DBNull instead of
                              ' "".
                              If sData = String.Empty Then
                                cRow(cCol.DataMember) = DBNull.Value
                              Else
                                cRow(cCol.DataMember) = sData
                              End If
                            Catch ex As Exception
                              ' If the text cannot be stored in the column, the cell is set to
                              ' DBNull.
                              cRow(cCol.DataMember) = DBNull.Value
                            End Try

                          End If

                        End If


                      Case ACTData.ACTTableName.TBL_HISTORY.ToString
                        Continue For
                      Case ACTData.ACTTableName.TBL_NOTE.ToString
                        Continue For
                      Case ACTData.ACTTableName.TBL_OPPORTUNITY.ToString
                        Continue For
                      Case ACTData.ACTTableName.TBL_PRODUCTS.ToString
                        Continue For
                    End Select
                  Next
                End If
            End Select

          End If
        Next
      End If

      ' Copies the record's own field values, read through SubItemFieldsList, into the row after
      ' any contact-driven columns.
      If lPullEntitytFields = True Then

        For Each rowProperty As CustomEntityFieldDescriptor In SubItemFieldsList
          Try
            If Not rowProperty.GetValue(cSubEntityItem) Is Nothing Then
              ' For entity Project and field "Status", the column is "Project Status"; fields with
              ' no value or no matching column are skipped.
              Dim sTestColumnName = cEntityManager.ManagedEntity.Name & " " & rowProperty.DisplayName
              If Not cRow.Table.Columns(sTestColumnName) Is Nothing Then
                Select Case rowProperty.ACTFieldType
                  Case FieldDataType.RTFText
                    ' RTF content is stored as plain text via RTFBox.
                    Dim sStringList As String = rowProperty.GetValue(cSubEntityItem)
                    cRow(sTestColumnName) = RTF.ConvertRTFtoTXT(sStringList, RTFBox)
                  ' Binary fields are never copied into the row.
                  Case FieldDataType.Binary
                  Case Else
                    ' An empty string is not written and the cell keeps its earlier content;
                    ' zero, False or a default date are written.
                    If Not (TypeOf rowProperty.GetValue(cSubEntityItem) Is String AndAlso CStr(rowProperty.GetValue(cSubEntityItem)) = String.Empty) Then
                      cRow(sTestColumnName) = rowProperty.GetValue(cSubEntityItem)
                    End If
                End Select

              End If
            End If
          Catch ex As Exception
            ' One failing field stops the loop; later fields stay unwritten, and the outer handler
            ' passes the exception on.
            Throw
          End Try
        Next
      End If

    Catch ex As Exception
      Throw ex
    End Try
  End Sub

#Region "Custom Entity Custom Subentity Style"


  ''' <summary>
  ''' Builds a start-to-end date filter on the field named by AliasName, trying alias lookup first
  ''' and any-string lookup second. It returns Nothing when no field resolves or when building the
  ''' filter throws.
  ''' </summary>
  Public Shared Function FilterCriteriaDateRange(
   EntityManager As CustomSubEntityManager(Of
   CustomSubEntityGallanex),
           AliasName As String,
           dStartDate As Date,
           dEndDate As Date) As Act.Framework.IFilterCriteria
    Try
      Dim cFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(AliasName, EntityManager)
      If cFieldDescriptor Is Nothing Then
        cFieldDescriptor = GetFieldDescriptorByANYString(AliasName, EntityManager)
      End If
      If Not cFieldDescriptor Is Nothing Then

        Dim filter = New DateFilterCriteria(cFieldDescriptor, dStartDate, dEndDate)
        ' The date criteria uses short date-time comparison and is returned wrapped in a
        ' FilterClause, unlike FilterCriteria, which returns the bare criteria.
        filter.UseShortDateTime = True
        Return New FilterClause(filter)

      Else
        Return Nothing
      End If
    Catch ex As Exception
      ' The log tag is "FilterCriteriaDate", not this method's name.
      Gallanex.Common.Utilities.LogError.Write(ex, "FilterCriteriaDate")
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Builds a single comparison filter on the field named by AliasName, using the same two-step
  ''' descriptor lookup as the date-range builder. On failure it logs and returns Nothing, so
  ''' callers get Nothing rather than an exception.
  ''' </summary>
  Public Shared Function FilterCriteria(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
          AliasName As String,
          CompareOperator As ComparisonFilterCriteria.Operation,
          oValue As Object) As Act.Framework.IFilterCriteria
    Try
      Dim cFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(AliasName, EntityManager)
      If cFieldDescriptor Is Nothing Then
        cFieldDescriptor = GetFieldDescriptorByANYString(AliasName, EntityManager)
      End If
      If Not cFieldDescriptor Is Nothing Then
        Dim filter = New ComparisonFilterCriteria(cFieldDescriptor, CompareOperator, oValue)
        Return filter
      Else
        Return Nothing
      End If
    Catch ex As Exception
      Gallanex.Common.Utilities.LogError.Write(ex, "FilterCriteria")
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Analogisch zur Version im ActFramework 3.4 (aus Kompatiblitaetsgruenden)
  ''' </summary>
  ''' <param name="EntityManager"></param>
  ''' <param name="SortCriteria"></param>
  ''' <param name="FilterCriteria"></param>
  ''' <returns></returns>
  Public Shared Function GetEntityList(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                   SortCriteria() As Act.Shared.Collections.SortCriteria,
                                  FilterCriteria() As Act.Framework.IFilterCriteria) As CustomEntityList(Of CustomSubEntityGallanex)
    ' Runs the query on a separate task so the caller waits at most 30 seconds instead of blocking
    ' for as long as the database takes.
    Try
      ' LongRunning asks the default scheduler for a dedicated thread. With CancellationToken.None
      ' the query cannot be cancelled once started.
      Dim t = System.Threading.Tasks.Task(Of CustomEntityList(Of CustomSubEntityGallanex)).Factory.StartNew(Function() _
         EntityManager.GetCustomEntities(SortCriteria, FilterCriteria),
        System.Threading.CancellationToken.None, System.Threading.Tasks.TaskCreationOptions.LongRunning, System.Threading.Tasks.TaskScheduler.Default)

      ' After a timeout the task keeps running in the background, and its eventual result is
      ' dropped.
      If Not t.Wait(System.TimeSpan.FromSeconds(30)) Then
        Throw New TimeoutException("GetCustomEntities did not return within 30 seconds.")
      End If

      ' The task has completed here. A query that failed makes Wait throw an AggregateException,
      ' which is handled below.
      Dim cl As CustomEntityList(Of CustomSubEntityGallanex) = t.Result

      ' Adds the manager's field descriptors to the list so that loops over FieldDescriptors see
      ' every custom field.
      Dim arr_etd_descriptors As CustomEntityFieldDescriptor() = EntityManager.GetCustomEntityFieldDescriptors()
      For Each etd_descriptor As CustomEntityFieldDescriptor In arr_etd_descriptors
        cl.FieldDescriptors.Add(etd_descriptor)
      Next

      Return cl
    Catch ex As System.AggregateException
      ' Callers receive the query's own exception rather than the AggregateException wrapper.
      Throw ex.InnerException
    Catch
      Throw
    End Try
  End Function

  ''' <summary>
  ''' Does the same as the timed overload, but calls GetCustomEntities directly on the caller's
  ''' thread with no time limit.
  ''' </summary>
  Public Shared Function XXXGetEntityList(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                   SortCriteria() As Act.Shared.Collections.SortCriteria,
                                  FilterCriteria() As Act.Framework.IFilterCriteria) As CustomEntityList(Of CustomSubEntityGallanex)
    Try
      Dim cl As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
      cl = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      Dim arr_etd_descriptors As CustomEntityFieldDescriptor() = EntityManager.GetCustomEntityFieldDescriptors()
      For Each etd_descriptor As CustomEntityFieldDescriptor In arr_etd_descriptors
        cl.FieldDescriptors.Add(etd_descriptor)
      Next
      Return cl
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' GETLIST mit entitymanager 2. Versuch
  ''' </summary>
  ''' <param name="EntityManager"></param>
  ''' <param name="SortCriteria"></param>
  ''' <param name="FilterCriteria"></param>
  ''' <returns></returns>
  Public Shared Function GetEntityList(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), cContact As Act.Framework.Contacts.Contact,
                                   SortCriteria() As Act.Shared.Collections.SortCriteria,
                                  FilterCriteria() As Act.Framework.IFilterCriteria) As CustomEntityList(Of CustomSubEntityGallanex)
    ' With a contact, returns only that contact's sub-entities, and only when the entity's
    ' ParentEntity value has bit 1 set; otherwise it returns Nothing. Without a contact, it
    ' returns all entities.
    Try
      Dim cl As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
      If Not cContact Is Nothing Then
        ' For a ParentEntity value of 5, 5 And 1 = 1, so the contact query runs; for 2 it is 0,
        ' and Nothing comes back.
        If (CInt(EntityManager.ManagedEntity.ParentEntity) And 1) = 1 Then
          cl = EntityManager.GetCustomSubEntities(cContact, SortCriteria, FilterCriteria)
        Else
          ' Returned before the descriptors are added, so callers must check for Nothing.
          Return cl
        End If
      Else
        cl = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If
      Dim arr_etd_descriptors As CustomEntityFieldDescriptor() = EntityManager.GetCustomEntityFieldDescriptors()
      For Each etd_descriptor As CustomEntityFieldDescriptor In arr_etd_descriptors
        cl.FieldDescriptors.Add(etd_descriptor)
      Next
      Return cl
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' GETLIST mit entitymanager 3. Versuch
  ''' </summary>
  ''' <param name="EntityManager"></param>
  ''' <param name="SortCriteria"></param>
  ''' <param name="FilterCriteria"></param>
  ''' <returns></returns>
  Public Shared Function GetEntityList(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), cContactList As Act.Framework.Contacts.ContactList,
                                   SortCriteria() As Act.Shared.Collections.SortCriteria,
                                  FilterCriteria() As Act.Framework.IFilterCriteria) As CustomEntityList(Of CustomSubEntityGallanex)
    ' Any contact list given, even an empty one, returns Nothing at once without reading its
    ' contacts; only a Nothing list fetches all entities with descriptors attached.
    Try
      Dim cl As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
      If Not cContactList Is Nothing Then
        cl = Nothing
        Return cl
      Else
        cl = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If
      Dim arr_etd_descriptors As CustomEntityFieldDescriptor() = EntityManager.GetCustomEntityFieldDescriptors()
      For Each etd_descriptor As CustomEntityFieldDescriptor In arr_etd_descriptors
        cl.FieldDescriptors.Add(etd_descriptor)
      Next
      Return cl
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' GETLIST mit entitymanager 4. Versuch
  ''' </summary>
  ''' <param name="EntityManager"></param>
  ''' <param name="SortCriteria"></param>
  ''' <param name="FilterCriteria"></param>
  ''' <returns></returns>
  Public Shared Function GetEntityList(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cCompany As Act.Framework.Companies.Company,
                                   SortCriteria() As Act.Shared.Collections.SortCriteria,
                                  FilterCriteria() As Act.Framework.IFilterCriteria) As CustomEntityList(Of CustomSubEntityGallanex)
    ' Follows the contact overload, but the company query runs only when bit 4 of ParentEntity is
    ' set; a value of 5 passes, 2 does not. Without a company, it returns all entities.
    Try
      Dim cl As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
      If Not cCompany Is Nothing Then
        If (CInt(EntityManager.ManagedEntity.ParentEntity) And 4) = 4 Then
          cl = EntityManager.GetCustomSubEntities(cCompany, SortCriteria, FilterCriteria)
        Else
          Return cl
        End If
      Else
        cl = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If
      Dim arr_etd_descriptors As CustomEntityFieldDescriptor() = EntityManager.GetCustomEntityFieldDescriptors()
      For Each etd_descriptor As CustomEntityFieldDescriptor In arr_etd_descriptors
        cl.FieldDescriptors.Add(etd_descriptor)
      Next
      Return cl
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' GETLIST mit entitymanager 5. Versuch
  ''' </summary>
  ''' <param name="EntityManager"></param>
  ''' <param name="SortCriteria"></param>
  ''' <param name="FilterCriteria"></param>
  ''' <returns></returns>
  Public Shared Function GetEntityList(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cGroup As Act.Framework.Groups.Group,
                                   SortCriteria() As Act.Shared.Collections.SortCriteria,
                                  FilterCriteria() As Act.Framework.IFilterCriteria) As CustomEntityList(Of CustomSubEntityGallanex)
    ' Follows the contact overload, but the group query runs only when bit 2 of ParentEntity is
    ' set; a value of 6 passes, 5 does not. Without a group, it returns all entities.
    Try
      Dim cl As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
      If Not cGroup Is Nothing Then
        If (CInt(EntityManager.ManagedEntity.ParentEntity) And 2) = 2 Then
          cl = EntityManager.GetCustomSubEntities(cGroup, SortCriteria, FilterCriteria)
        Else
          Return cl
        End If
      Else
        cl = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
      End If
      Dim arr_etd_descriptors As CustomEntityFieldDescriptor() = EntityManager.GetCustomEntityFieldDescriptors()
      For Each etd_descriptor As CustomEntityFieldDescriptor In arr_etd_descriptors
        cl.FieldDescriptors.Add(etd_descriptor)
      Next
      Return cl
    Catch ex As Exception
      Throw ex
    End Try
  End Function

#End Region


End Class
