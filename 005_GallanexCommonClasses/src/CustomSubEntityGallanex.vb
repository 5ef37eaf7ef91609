' Fills one grid DataRow from a custom sub-entity record, and supplies helpers that build filter
' criteria and fetch sub-entity lists. The row routine walks the grid's root columns and branches
' on each column's Tag. Company and group columns go to their own routines. Parent-record columns
' trigger a lookup of the parent record. Every other Tag is filled from each linked contact, and
' afterwards the record's own fields are copied into columns named after the entity. The parent
' lookup uses FilterCriteria and GetEntityList from this class: it builds an ID equality criterion
' and fetches the matching parent list. Each GetEntityList overload adds the manager's field
' descriptors to the list it returns, and several overloads return Nothing, so callers must check
' the result.
#Region "Directives"
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.ComparisonFilterCriteria
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Janus.Windows.GridEX
Imports System.Web
Imports Gallanex.Common.UI
Imports Gallanex.Common.Toolkit
Imports System.Drawing.Printing
Imports Gallanex.Common.Interface
#End Region


Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Writes into cRow only where the row's table has a matching column, so columns the table
    ''' lacks are skipped silently. The contact, company, group and parent passes run only when
    ''' lPullContactFields is True, and the entity's own fields are copied only when
    ''' lPullEntitytFields is True. Failures in the parent lookup are logged and swallowed; any
    ''' other failure is rethrown to the caller.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexRowGridEx(ByVal HostFramework As Act.Framework.ActFramework, ByRef cRow As DataRow, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal lShowActColorRules As Boolean, ByVal GridEX As GridEX, ByVal sDataMembers As String,
                                                             ByVal lPullContactFields As Boolean, ByVal lPullEntitytFields As Boolean, ByVal SubItemFieldsList As Act.Shared.Collections.DataList.DataDescriptorCollection, ByVal cEntityManager As Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex), ByVal RTFBox As System.Windows.Forms.RichTextBox)

        Dim sTable As String
        Dim cCustomSubEntityItem As CustomSubEntityGallanex

        Try

            ' BeginEdit holds back the row's change events and constraint checks until the edit is
            ' ended, so the many cell writes below count as one change.
            cRow.BeginEdit()

            ' The ID column is named as entity name, space, entity name, then "ID"; for an entity
            ' named "Project" this gives "Project ProjectID".
            sTable = cEntityManager.ManagedEntity.Name & " " & cEntityManager.ManagedEntity.Name & "ID"
            cCustomSubEntityItem = cSubEntityItem

            ' Looking a column up by name gives Nothing when the table has no such column, so the
            ' ID is written only when the caller's table defines it.
            If cRow.Table.Columns(sTable) IsNot Nothing Then
                cRow(sTable) = cCustomSubEntityItem.ID
            End If


            ' These lists are assigned only inside the lPullContactFields branch, and they are
            ' read only there.
            Dim cContacts As Act.Framework.Contacts.ContactList
            Dim cGroups As Act.Framework.Groups.GroupList
            Dim cCompanies As Act.Framework.Companies.CompanyList

            ' When lPullContactFields is False, no grid column is visited at all, so company,
            ' group and parent-record columns are left unfilled as well as contact ones.
            If lPullContactFields = True Then

                cContacts = cCustomSubEntityItem.GetContacts(Nothing)
                cGroups = cCustomSubEntityItem.GetGroups(Nothing)
                cCompanies = cCustomSubEntityItem.GetCompanies(Nothing)

                For Each cColumn As GridEXColumn In GridEX.RootTable.Columns

                    ' The DataMember test is a substring match, so a column whose DataMember is
                    ' "Name" is selected whenever sDataMembers contains, for example,
                    ' "CompanyName". Hidden columns are filled only when they are picked this way.
                    If cColumn.Visible = True Or sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
                        ' sValue is reset for each column and then builds up across all linked
                        ' contacts for that column.
                        Dim sValue As String = String.Empty
                        ' Company and group columns are handed to their own routines with the
                        ' full lists, and parent-record columns are filled, once per column;
                        ' every other Tag is handled per contact below.
                        Select Case cColumn.Tag
                            Case ACTData.ACTTableName.TBL_COMPANY.ToString
                                PopulateCustomSubEntityGallanexCellCompany(HostFramework, cRow, cColumn, cCompanies)

                            Case ACTData.ACTTableName.TBL_GROUP.ToString
                                PopulateCustomSubEntityGallanexCellGroup(HostFramework, cRow, cColumn, cGroups)

                            Case ACTData.ACTTableName.TBL_CUSTOM.ToString

                                'THE PARENT ENTITIES CUSTOM GRID...

                                '1) GET PARENT SUBENTITY MANAGER USING THE ENTITY
                                '   DESCRIPTOR...AND THE ENTITY DESCRIPTOR COMES FROM
                                '   A FIELD THAT IS ON THIS Sub ENTITY AS PART OF THE
                                '   SUBENTITY DECLARATION
                                '
                                '2) USE PARENT SUBENTITY'S ABILITY TO SEARCH FOR THE
                                '   PARENT RECORD

                                Dim oParentIDfield As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                                Dim oParentNamefield As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                                ' The parent's identity comes from two fields on this sub-entity,
                                ' looked up by the aliases "ParentEntityID" and
                                ' "ParentEntityName". The manager must really be a
                                ' CustomSubEntityManager, or the cast throws and the outer handler
                                ' rethrows the error.
                                oParentIDfield = GetFieldDescriptorByAlias("ParentEntityID", CType(cEntityManager, Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)))
                                oParentNamefield = GetFieldDescriptorByAlias("ParentEntityName", CType(cEntityManager, Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)))

                                If oParentIDfield IsNot Nothing And oParentNamefield IsNot Nothing Then 'WHY WOULD THEY BE EMPTY


                                    Dim sParentEntityName As String = oParentNamefield.GetValue(cCustomSubEntityItem)

                                    If sParentEntityName IsNot Nothing Then

                                        ' When the stored parent name equals this entity's own
                                        ' name, the lookup is skipped and the parent columns are
                                        ' left as they were.
                                        If cEntityManager.ManagedEntity.Name <> sParentEntityName Then

                                            Dim oParentEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                                            Dim oParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                                            '1A) GET ENTITY DESCRIPTOR
                                            oParentEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sParentEntityName)
                                            ' The manager is requested only when the parent's
                                            ' descriptor is found by name. If either step yields
                                            ' Nothing, nothing below runs and the parent columns
                                            ' stay unfilled.
                                            If oParentEntityDescriptor IsNot Nothing Then

                                                '1B) GET ENTITY MANAGER
                                                oParentEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oParentEntityDescriptor)
                                            End If

                                            If oParentEntityManager IsNot Nothing Then

                                                '2A) BUILD FILTER CRITERIA
                                                Dim tempSortCriteria As SortCriteria() = Nothing
                                                ' A parent ID field with no value gives an empty
                                                ' string, which the Guid check below rejects.
                                                Dim ParentIDvalue As String = Convert.ToString(oParentIDfield.GetValue(cCustomSubEntityItem))
                                                ' This is a one-element array for the single ID
                                                ' criterion. If FilterCriteria returns Nothing, the
                                                ' element stays Nothing and is passed on as it is.
                                                Dim tempFilterCriteria As Act.Framework.IFilterCriteria() = New Act.Framework.IFilterCriteria(0) {}

                                                ' Everything from parsing the ID to copying the
                                                ' parent fields is inside this Try. A parent ID that
                                                ' is not a valid Guid throws here and is logged by
                                                ' the Catch below, so the grid shows no parent
                                                ' values and no error.
                                                Try
                                                    'Try changing the ID value, should fail if not a Guid
                                                    Dim i As Guid = New Guid(ParentIDvalue)
                                                    ' The criterion compares the parent manager's "ID"
                                                    ' field with the parsed Guid, so the value type
                                                    ' matches the field rather than being the raw text.
                                                    tempFilterCriteria(0) = FilterCriteria(oParentEntityManager, "ID", ComparisonFilterCriteria.Operation.EqualTo, New Guid(ParentIDvalue))

                                                    '2B) GET RECORDS WITH FILTER
                                                    Dim tempEntitylist As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                                                    ' Because the list is filtered on ID, it normally
                                                    ' holds at most the one parent record.
                                                    tempEntitylist = GetEntityList(oParentEntityManager, tempSortCriteria, tempFilterCriteria)

                                                    '2C) MAKE SURE ANY FIELDS LOOKED FOR ARE FILLED
                                                    If tempEntitylist IsNot Nothing Then
                                                        For Each EntityField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In oParentEntityManager.GetCustomEntityFieldDescriptors()
                                                            tempEntitylist.FieldDescriptors.Add(EntityField)
                                                        Next
                                                        '2D) GET THE ASSOCIATED Sub ENTITY ROW
                                                        For Each drParentCustomSubEntitlistItem As CustomSubEntityGallanex In tempEntitylist
                                                            ' The match is made on text, so only a record whose
                                                            ' ID renders exactly as the stored parent ID text
                                                            ' has its fields copied.
                                                            If drParentCustomSubEntitlistItem.ID.ToString = ParentIDvalue Then

                                                                '2E) THE PARENT WILL HAVE A FIELD TO FIND AND PULL OUT

                                                                For Each vField As CustomEntityFieldDescriptor In tempEntitylist.FieldDescriptors
                                                                    Try
                                                                        Dim sColumn As String
                                                                        ' Unlike the entity's own fields further down,
                                                                        ' parent columns are named through
                                                                        ' GetColumnNameFromDescriptor. A parent field with
                                                                        ' no matching column in the table is skipped.
                                                                        sColumn = GetColumnNameFromDescriptor(CType(vField, Act.Framework.CustomEntities.CustomEntityFieldDescriptor))
                                                                        If cRow.Table.Columns(sColumn) IsNot Nothing Then
                                                                            If CType(vField, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).GetValue(drParentCustomSubEntitlistItem) IsNot Nothing Then
                                                                                ' Memo values are passed through RTF.ConvertRTFtoTXT
                                                                                ' with the caller's RichTextBox before storing.
                                                                                ' Every other field type is stored exactly as
                                                                                ' GetValue returns it, and Nothing values are
                                                                                ' skipped.
                                                                                Select Case CType(vField, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).ACTFieldType
                                                                                    Case Act.Framework.Database.FieldDataType.Memo
                                                                                        cRow(sColumn) = Gallanex.Common.Views.RTF.ConvertRTFtoTXT(CStr(CType(vField, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).GetValue(drParentCustomSubEntitlistItem)), RTFBox)
                                                                                    Case Else
                                                                                        cRow(sColumn) = CType(vField, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).GetValue(drParentCustomSubEntitlistItem)
                                                                                End Select
                                                                            End If
                                                                        End If
                                                                    Catch ex As Exception
                                                                        ' This rethrow is caught and logged by the Try around
                                                                        ' the parent lookup, so a failing parent field ends the
                                                                        ' lookup and leaves the remaining parent columns unfilled.
                                                                        Throw
                                                                    End Try
                                                                Next vField
                                                            End If
                                                        Next drParentCustomSubEntitlistItem

                                                    End If

                                                Catch ex As Exception
                                                    ' After logging, the row keeps whatever the parent
                                                    ' columns held before, and the remaining grid
                                                    ' columns are still processed.
                                                    Gallanex.Common.Utilities.LogError.Write(ex, "PopulateCustomSubEntityGallanexRowGridEx")
                                                End Try
                                            End If

                                        End If
                                    End If
                                End If
                                '************************************************************************************

                            Case Else

                                ' With lPullContactFields True this list is always assigned above,
                                ' but it can still be Nothing if GetContacts returns Nothing.
                                If cContacts IsNot Nothing Then

                                    ' The Tag switch below runs once per linked contact.
                                    ' Contact fields are joined across contacts and file
                                    ' fields take the last contact's value. With no linked
                                    ' contacts none of these columns is filled.
                                    For Each cContact As Act.Framework.Contacts.Contact In cContacts

                                        Select Case cColumn.Tag
                                            ' These Tags, like the association, attachment,
                                            ' history, note, opportunity and product cases below,
                                            ' match but write nothing, so their cells keep any
                                            ' earlier value.
                                            Case "FLD_CUSTOM"

                                            Case "WEB_SERVICE"

                                                Try
                                                    Dim Zip As String = String.Empty
                                                    ' The value comes from the contact's business postal
                                                    ' code field, read by its table-qualified name.
                                                    Zip = cContact.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                                                    If Zip IsNot Nothing And Zip IsNot String.Empty Then

                                                        ' When this first Activities flag is True nothing is
                                                        ' assigned here, so sValue keeps its current value.
                                                        ' That value is empty unless an earlier contact set
                                                        ' it.
                                                        If Activities.lws_Gallanex = True Then

                                                        Else
                                                            ' Because sValue is kept across contacts, once one
                                                            ' contact sets "none" a later contact cannot clear
                                                            ' it.
                                                            sValue = "none"
                                                        End If

                                                        If Activities.lws_External_ripedev = True Then

                                                        End If
                                                    Else
                                                        ' A contact with no postal code sets "n/a", which is
                                                        ' written to the cell below for this contact.
                                                        sValue = "n/a"

                                                    End If

                                                    ' An empty result is stored as DBNull rather than as
                                                    ' an empty string, so the grid shows a true blank.
                                                    If sValue = String.Empty Then
                                                        cRow(cColumn.DataMember) = DBNull.Value
                                                    Else
                                                        Try
                                                            cRow(cColumn.DataMember) = sValue
                                                        Catch ex As Exception

                                                        End Try
                                                    End If

                                                Catch ex As Exception
                                                    Throw ex
                                                End Try

                                            Case ACTData.ACTTableName.TBL_ASSOCIATIONS.ToString

                                            Case ACTData.ACTTableName.TBL_ATTACHMENT.ToString

                                            Case ACTData.ACTTableName.TBL_CONTACT.ToString


                                                Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing

                                                ' The descriptor is looked up again for each contact
                                                ' from the column's DataMember. If no contact field
                                                ' matches, the column is left unfilled.
                                                cFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)

                                                If cFieldDescriptor IsNot Nothing Then

                                                    If cFieldDescriptor.ACTFieldType = Database.FieldDataType.File Then

                                                        Try
                                                            ' Write failures are ignored, so a file value the
                                                            ' column cannot hold leaves the cell as it was.
                                                            cRow(cColumn.DataMember) = cFieldDescriptor.GetValue(cContact)
                                                        Catch ex As Exception

                                                        End Try

                                                    Else

                                                        Dim sFieldValue As String = CStr(cFieldDescriptor.GetValue(cContact))
                                                        If sFieldValue IsNot Nothing Then
                                                            ' Values are joined with "; ". For two contacts with
                                                            ' values "A" and "B", the cell becomes "A; B".
                                                            sValue = sValue + IIf(sValue = String.Empty, "", "; ") + sFieldValue
                                                        Else
                                                            ' A missing value still adds a separator once sValue
                                                            ' is non-empty. For example, "A" followed by a
                                                            ' contact with no value gives "A; ", while a missing
                                                            ' first value followed by "B" gives just "B".
                                                            sValue = sValue + IIf(sValue = String.Empty, "", "; ") + String.Empty
                                                        End If
                                                        Try
                                                            ' The cell is rewritten after every contact, so
                                                            ' after the last one it holds the full joined
                                                            ' string.
                                                            If sValue = String.Empty Then
                                                                cRow(cColumn.DataMember) = DBNull.Value
                                                            Else

                                                                cRow(cColumn.DataMember) = sValue

                                                            End If
                                                        Catch ex As Exception
                                                            ' If the column rejects the joined string, for
                                                            ' example because its type is not text, the cell is
                                                            ' set to DBNull instead of raising an error.
                                                            cRow(cColumn.DataMember) = DBNull.Value

                                                        End Try
                                                    End If

                                                End If

                                            Case ACTData.ACTTableName.TBL_HISTORY.ToString

                                            Case ACTData.ACTTableName.TBL_NOTE.ToString

                                            Case ACTData.ACTTableName.TBL_OPPORTUNITY.ToString

                                            Case ACTData.ACTTableName.TBL_PRODUCTS.ToString

                                        End Select

                                    Next cContact

                                End If


                        End Select

                    End If

                Next cColumn
            End If

            ' This pass does not depend on lPullContactFields, so the entity's own fields can be
            ' loaded without any contact, company or parent data.
            If lPullEntitytFields Then
                For Each vField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In SubItemFieldsList
                    Try

                        ' A field that returns Nothing is skipped, and its cell keeps any earlier
                        ' value.
                        If vField.GetValue(cCustomSubEntityItem) IsNot Nothing Then
                            Dim sColumn As String
                            ' Own-field columns are named as the entity name, a space, then the
                            ' field's display name; for an entity "Project" with a field "Status"
                            ' this gives "Project Status".
                            sColumn = cEntityManager.ManagedEntity.Name & " " & vField.DisplayName
                            If cRow.Table.Columns(sColumn) IsNot Nothing Then
                                Select Case vField.ACTFieldType
                                    Case Act.Framework.Database.FieldDataType.Memo
                                        cRow(sColumn) = Gallanex.Common.Views.RTF.ConvertRTFtoTXT(CType(vField.GetValue(cCustomSubEntityItem), String), RTFBox)
                                    ' File fields are not written, so their columns are left as
                                    ' they were.
                                    Case Act.Framework.Database.FieldDataType.File
                                        'do nothing at this time and see what happens...
                                    Case Else
                                        ' An empty string is not written and the cell keeps its
                                        ' earlier value; 0, False or a default date are written.
                                        If Not (TypeOf vField.GetValue(cCustomSubEntityItem) Is String AndAlso CStr(vField.GetValue(cCustomSubEntityItem)) = String.Empty) Then
                                            cRow(sColumn) = vField.GetValue(cCustomSubEntityItem)
                                        End If
                                End Select
                            End If
                        End If

                    Catch ex As Exception
                        ' A failure on one field goes to the outer handler and is rethrown, so the
                        ' fields after it in SubItemFieldsList are not copied.
                        Throw
                    End Try
                Next
            End If

        Catch ex As Exception
            ' Every failure outside the parent lookup reaches the caller from here, including a
            ' failed cast of the manager and a failing entity field.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Builds a date-range filter on the field named by AliasName. The field is found by alias
    ''' first and, failing that, by GetFieldDescriptorByANYString. The result is Nothing when
    ''' neither finds the field or when an error occurs, and errors are logged under
    ''' "FilterCriteriaDate" rather than rethrown.
    ''' </summary>
    Public Shared Function FilterCriteriaDateRange(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal AliasName As String, ByVal dStartDate As Date, ByVal dEndDate As Date) As Act.Framework.IFilterCriteria
        Try

            Dim cFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

            cFieldDescriptor = GetFieldDescriptorByAlias(AliasName, CType(EntityManager, Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)))

            If cFieldDescriptor Is Nothing Then
                cFieldDescriptor = GetFieldDescriptorByANYString(AliasName, CType(EntityManager, Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)))
            End If

            If cFieldDescriptor IsNot Nothing Then

                Dim cDateFilterCriteria As Act.Framework.DateFilterCriteria
                ' The range runs from dStartDate to dEndDate on the resolved field.
                cDateFilterCriteria = New Act.Framework.DateFilterCriteria(cFieldDescriptor, dStartDate, dEndDate)

                'Force use of ShortDateTime
                cDateFilterCriteria.UseShortDateTime = True

                ' The date criterion is wrapped in a FilterClause. FilterCriteria below, by
                ' contrast, returns its comparison criterion without wrapping.
                Return New Act.Framework.FilterClause(cDateFilterCriteria)

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FilterCriteriaDate")


        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Builds a single comparison filter (field, operator, value) on the field named by AliasName,
    ''' using the same alias-then-fallback lookup as FilterCriteriaDateRange. The result is Nothing
    ''' if the field is not found or construction fails, and the error is logged, not rethrown.
    ''' </summary>
    Public Shared Function FilterCriteria(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal AliasName As String, ByVal CompareOperator As Act.Framework.ComparisonFilterCriteria.Operation, ByVal oValue As Object) As Act.Framework.IFilterCriteria
        Try

            Dim cFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

            cFieldDescriptor = GetFieldDescriptorByAlias(AliasName, CType(EntityManager, Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)))

            If cFieldDescriptor Is Nothing Then
                cFieldDescriptor = GetFieldDescriptorByANYString(AliasName, CType(EntityManager, Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)))
            End If

            If cFieldDescriptor IsNot Nothing Then

                Dim sDateFilterCriteria As Act.Framework.ComparisonFilterCriteria
                ' oValue is passed on unchanged, so its type must suit the field. The parent
                ' lookup, for example, passes a Guid for "ID".
                sDateFilterCriteria = New Act.Framework.ComparisonFilterCriteria(cFieldDescriptor, CompareOperator, oValue)

                Return CType(sDateFilterCriteria, Act.Framework.IFilterCriteria)

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FilterCriteria")


        End Try

        Return Nothing

    End Function
    ''' <summary>
    ''' Fetches every record of the managed entity that matches the criteria, regardless of any
    ''' parent record. Every field descriptor of the manager is added to the list so that callers
    ''' can read any field of its rows. Unlike the filter helpers, this overload rethrows errors to
    ''' the caller.
    ''' </summary>
    Public Shared Function GetEntityList(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        Try

            Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)

            For Each vField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                cEntityList.FieldDescriptors.Add(vField)
            Next

            Return cEntityList

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' With a contact, this fetches only that contact's sub-entities, and only if the entity allows
    ''' contacts as parents; otherwise it returns Nothing. With Nothing for the contact, it falls
    ''' back to every record matching the criteria.
    ''' </summary>
    Public Shared Function GetEntityList(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cContact As Act.Framework.Contacts.Contact, ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        Try

            Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            If cContact IsNot Nothing Then
                ' ParentEntity is tested as bit flags. If an entity allows both Contact and
                ' Company parents, And-ing with Contact gives Contact, so the test passes.
                If (EntityManager.ManagedEntity.ParentEntity And ParentEntity.Contact) = ParentEntity.Contact Then
                    cEntityList = EntityManager.GetCustomSubEntities(cContact, SortCriteria, FilterCriteria)
                Else
                    Return cEntityList
                End If
            Else
                cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
            End If

            For Each vField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                cEntityList.FieldDescriptors.Add(vField)
            Next

            Return cEntityList

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' A non-Nothing contact list always yields Nothing. Only a Nothing list returns results, and
    ''' then it returns every record matching the criteria, as the basic overload does.
    ''' </summary>
    Public Shared Function GetEntityList(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        Try

            Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            If cContactList IsNot Nothing Then
                cEntityList = Nothing
                Return cEntityList
            Else
                cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
            End If

            For Each vField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                cEntityList.FieldDescriptors.Add(vField)
            Next

            Return cEntityList

        Catch ex As Exception
            Throw ex

        End Try

    End Function
    ''' <summary>
    ''' Same pattern as the contact overload, keyed on the Company parent flag. A company the entity
    ''' cannot belong to yields Nothing, and a Nothing company yields every matching record.
    ''' </summary>
    Public Shared Function GetEntityList(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cCompany As Act.Framework.Companies.Company, ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        Try

            Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            If cCompany IsNot Nothing Then
                If (EntityManager.ManagedEntity.ParentEntity And ParentEntity.Company) = ParentEntity.Company Then
                    cEntityList = EntityManager.GetCustomSubEntities(cCompany, SortCriteria, FilterCriteria)
                Else
                    Return cEntityList
                End If
            Else
                cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
            End If

            For Each vField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                cEntityList.FieldDescriptors.Add(vField)
            Next

            Return cEntityList

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Same pattern as the contact overload, keyed on the Group parent flag. A group the entity
    ''' cannot belong to yields Nothing, and a Nothing group yields every matching record.
    ''' </summary>
    Public Shared Function GetEntityList(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cGroup As Act.Framework.Groups.Group, ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        Try

            Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            If cGroup IsNot Nothing Then
                If (EntityManager.ManagedEntity.ParentEntity And ParentEntity.Group) = ParentEntity.Group Then
                    cEntityList = EntityManager.GetCustomSubEntities(cGroup, SortCriteria, FilterCriteria)
                Else
                    Return cEntityList
                End If
            Else
                cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)
            End If

            For Each vField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                cEntityList.FieldDescriptors.Add(vField)
            Next

            Return cEntityList

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Unlike the other parent overloads, this one does not check the entity's parent flags, and it
    ''' ignores SortCriteria by passing Nothing. A Nothing opportunity returns Nothing rather than
    ''' falling back to all records.
    ''' </summary>
    Public Shared Function GetEntityList(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal FilterCriteria As Act.Framework.IFilterCriteria()) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        Try

            Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            If cOpportunity IsNot Nothing Then
                cEntityList = EntityManager.GetCustomSubEntities(cOpportunity, Nothing, FilterCriteria)

                For Each vField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                    cEntityList.FieldDescriptors.Add(vField)
                Next

            Else
                cEntityList = Nothing

            End If

            Return cEntityList

        Catch ex As Exception
            Throw ex

        End Try

    End Function




End Class
