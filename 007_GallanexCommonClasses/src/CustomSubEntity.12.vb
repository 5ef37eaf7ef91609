' Shared helpers for custom sub-entities: reading one field from a parent record, adding contact
' columns to a picker list, building Janus GridEX columns from field descriptors, and shaping
' DataTable columns and SQL view column names to match them. Each helper gets everything it needs
' through its parameters and keeps no state between calls. The grid and table helpers name columns
' as the managed entity's name, a space and the field's alias or display name, with an extra
' entity ID column. The seven list-tracking fields (Completed, PositionInList, ColorInList,
' Parent/Child EntityID and Name) get their own treatment in the grid, DataTable and SQL helpers.
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Shared.Collections
Imports Act.Framework.Database
Imports Act.Framework.Entities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Tasks
Imports Act.UI.Navigation
Imports Gallanex.Common.Data
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Janus.Data
Imports Act.Framework.ScheduleEntities

Imports System.Data.SqlClient
Imports Act.Framework.Common
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities


Partial Public Class CustomSubEntity


#Region "Find Value From Parent Entity"

  ''' <summary>
  ''' Reads one field, by alias, from the parent record whose ID is sParentEntityID. The manager
  ''' must expose both ParentEntityID and ParentEntityName fields, or nothing is queried. Records
  ''' are filtered by ID, and the list is walked to find the first descriptor whose alias matches
  ''' without regard to case and whose value is not null. Memo values are passed with RTFBox to
  ''' RTF.ConvertRTFtoTXT and that result is returned. Any other value is returned as it is.
  ''' </summary>
  Public Shared Function GetValueFromParent( _
  ByVal sAliasName As String, _
  ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
  ByVal sParentEntityID As String, _
  ByVal cSubEntityItem As CustomSubEntityGallanex, _
  ByVal RTFBox As RichTextBox _
  ) As Object
    Dim cParentEntityIDFieldDescriptor As CustomEntityFieldDescriptor
    Dim cParentEntityNameFieldDescriptor As CustomEntityFieldDescriptor
    cParentEntityIDFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", cParentEntityManager)
    cParentEntityNameFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", cParentEntityManager)
    ' Both descriptor lookups run before the manager is checked for Nothing, and the whole lookup
    ' is skipped unless both fields are defined.
    If Not cParentEntityIDFieldDescriptor Is Nothing And Not cParentEntityNameFieldDescriptor Is Nothing Then
      If Not cParentEntityManager Is Nothing Then
        Dim cSortCriteria() As SortCriteria = Nothing
        Dim lfilterCriteria(0) As IFilterCriteria
        Try
          ' New Guid throws on a string that is not a GUID. The outer Catch then turns that into
          ' a logged Nothing result.
          lfilterCriteria(0) = FilterCriteria(cParentEntityManager, "ID", ComparisonFilterCriteria.Operation.Equal, New Guid(sParentEntityID))

          Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
          cEntityList = GetEntityList(cParentEntityManager, cSortCriteria, lfilterCriteria)
          If Not cEntityList Is Nothing Then
            Dim cfieldDescriptors As CustomEntityFieldDescriptor()
            ' Every custom field descriptor is copied onto the list, so the alias search below can
            ' reach every custom field.
            cfieldDescriptors = cParentEntityManager.GetCustomEntityFieldDescriptors()
            For Each cCf As CustomEntityFieldDescriptor In cfieldDescriptors
              cEntityList.FieldDescriptors.Add(cCf)
            Next
            For Each cSubUserFieldValues As CustomSubEntityGallanex In cEntityList
              ' The match is on text. sParentEntityID must be in the lowercase, hyphenated form
              ' that Guid.ToString produces. An uppercase or braced ID still parses in the filter
              ' but matches no record here.
              If cSubUserFieldValues.ID.ToString = sParentEntityID Then
                For Each cUserFieldDefinition As CustomEntityFieldDescriptor In cEntityList.FieldDescriptors
                  Try
                    If Not cUserFieldDefinition.Alias Is Nothing Then
                      If cUserFieldDefinition.Alias.ToUpper = sAliasName.ToUpper Then
                        ' A matching alias with a null value does not end the search. The loop
                        ' goes on, and if no later descriptor answers, the function returns
                        ' Nothing.
                        If Not cUserFieldDefinition.GetValue(cSubUserFieldValues) Is Nothing Then
                          If cUserFieldDefinition.ACTFieldType = FieldDataType.Memo Then
                            Return RTF.ConvertRTFtoTXT(cUserFieldDefinition.GetValue(cSubUserFieldValues), RTFBox)
                          Else
                            Return cUserFieldDefinition.GetValue(cSubUserFieldValues)
                          End If
                        End If
                      End If
                    End If
                  Catch ex As Exception
                    ' This rethrow is still inside the outer Try. The outer Catch logs it
                    ' and the function returns Nothing.
                    Throw
                  End Try
                Next
              End If
            Next
          End If
        Catch ex As Exception
          LogError.Write(ex, "GetValueFromParent")
        End Try
      End If
    End If
    ' Reached when a descriptor or the manager is missing, no record or alias matches, every
    ' matching value is null, or an exception was logged.
    Return Nothing
  End Function

#End Region

#Region "Picker List Sub for Adding to to the forms"


  ''' <summary>
  ''' Activated handler for the picker dialog. It finds the "listFromGrid" control and adds eight
  ''' business-address, phone, email and category contact fields to the ContactList bound to it.
  ''' Because oBuildRuleList is typed Object, DataSource is resolved late at run time, and the cast
  ''' to ContactList fails if the bound source is of another type.
  ''' </summary>
  Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Activated fires again each time the dialog regains focus; the columns are added once.
    RemoveHandler CType(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated

    Dim oBuildRuleList As Object = FindControlByName("listFromGrid", sender)
    ' Add sample Columns
    Dim cFielddescriptor As ContactFieldDescriptor

    If Not ACTAPP Is Nothing Then
      ' A lookup that returns no descriptor is skipped, so the list can end up with fewer than
      ' eight added fields.
      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If

      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If
      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If
      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If
      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If
      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If
      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If
      cFielddescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
      If Not cFielddescriptor Is Nothing Then
        CType(oBuildRuleList.DataSource, ContactList).FieldDescriptors.Add(cFielddescriptor)
      End If


    End If
  End Sub

#End Region

  ''' <summary>
  ''' Builds the default grid layout from at most ten field columns. Only fields that have an alias,
  ''' are not read-only and are not pictures count toward the ten. The loop still runs through every
  ''' descriptor after the limit is reached, but adds nothing more.
  ''' </summary>
  Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean)
    Dim nColumnCount As Integer
    Try
      nColumnCount = 0
      For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
        If nColumnCount < 10 Then
          If Not cFieldDescriptor.Alias Is Nothing Then
            Select Case cFieldDescriptor.Alias.ToUpper
              ' These six aliases never get a column in the default layout.
              Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper

              Case Else
                If Not cFieldDescriptor.IsReadOnly Then
                  If Not cFieldDescriptor.ACTFieldType = FieldDataType.Picture Then
                    ' The display name is used as both the column key and the caption, while the
                    ' alias is the data member the column binds to.
                    GridExFunctions.GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, EntityManager.ManagedEntity.Name, cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.DisplayName, lVisible)
                    nColumnCount += 1
                  End If
                End If
            End Select
          Else
          End If
        End If
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Same as the six-argument overload, with lUpdateCaption passed as False.
  ''' </summary>
  Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean, ByVal lAsParent As Boolean)
    AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, lVisible, lAsParent, False)
  End Sub

  ''' <summary>
  ''' Adds one entity ID column, then one column for each custom field. Keys are "Entity
  ''' DisplayName", while data members use the alias, or the display name when there is no alias.
  ''' For example, an entity "Visit" with a field shown as "Notes" and aliased "NOTES" gets the key
  ''' "Visit Notes" and binds to "NOTES".
  ''' </summary>
  Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean, ByVal lAsParent As Boolean, ByVal lUpdateCaption As Boolean)
    Dim oColumn As Janus.Windows.GridEX.GridEXColumn
    Dim lColumnVisible As Boolean
    Dim sDataMember As String
    Dim sCaption As String
    Dim sColumnKey As String
    Try
      ' The ID column is always Character typed, and it follows lVisible directly without the
      ' read-only test applied to field columns.
      GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Character, EntityManager.ManagedEntity.Name, EntityManager.ManagedEntity.Name & "ID", EntityManager.ManagedEntity.Name & "ID", EntityManager.ManagedEntity.Name & "ID", lVisible)
      For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
        sColumnKey = EntityManager.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName
        lColumnVisible = lVisible
        ' A read-only field still gets a column, but it is hidden even when lVisible is True.
        If lColumnVisible Then lColumnVisible = Not cFieldDescriptor.IsReadOnly
        oColumn = New Janus.Windows.GridEX.GridEXColumn
        sCaption = String.Empty
        If lAsParent Then
          ' With lAsParent the caption becomes "Notes Visit", which tells parent columns apart
          ' from the child's own columns of the same name.
          sCaption = cFieldDescriptor.DisplayName & " " & EntityManager.ManagedEntity.Name
        Else
          sCaption = cFieldDescriptor.DisplayName
        End If
        sDataMember = String.Empty
        If Not cFieldDescriptor.Alias Is Nothing Then
          sDataMember = cFieldDescriptor.Alias
        Else
          sDataMember = cFieldDescriptor.DisplayName
        End If
        GridExFunctions.GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, EntityManager.ManagedEntity.Name, sColumnKey, sDataMember, sCaption, lColumnVisible, lUpdateCaption)
      Next
    Catch ex As Exception
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' Makes the DataTable's columns match the entity. It adds four String key columns, one column
  ''' per custom field named "Entity Alias", and the seven list-tracking columns. Columns that
  ''' already exist are kept unless their type disagrees with the field's type.
  ''' </summary>
  Public Shared Sub AddDatasetColumnsFromCustomEntityDescriptor(ByVal HostFramework As ActFramework, ByVal dt As DataTable, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
    Dim sColumnName As String
    Dim sDataType As String
    Try
      ' For an entity named "Visit" this adds "Visit VisitID", and the next lines add "Visit
      ' MANAGEUSERID", "Visit EDITUSERID" and "Visit CREATEUSERID".
      If dt.Columns(EntityManager.ManagedEntity.Name & " " & EntityManager.ManagedEntity.Name & "ID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " " & EntityManager.ManagedEntity.Name & "ID", Type.GetType("System.String"))
      If dt.Columns(EntityManager.ManagedEntity.Name & " MANAGEUSERID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " MANAGEUSERID", Type.GetType("System.String"))
      If dt.Columns(EntityManager.ManagedEntity.Name & " EDITUSERID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " EDITUSERID", Type.GetType("System.String"))
      If dt.Columns(EntityManager.ManagedEntity.Name & " CREATEUSERID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " CREATEUSERID", Type.GetType("System.String"))
      For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
        sColumnName = String.Empty
        If Not cFieldDescriptor.Alias = Nothing Then
          sColumnName = EntityManager.ManagedEntity.Name & " " & cFieldDescriptor.Alias
        Else
          sColumnName = EntityManager.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName
        End If
        If dt.Columns(sColumnName) Is Nothing Then
          ' Type.GetType with a full name without its assembly only finds types in the calling
          ' assembly or the core library. A type from elsewhere gives Nothing, so that column is
          ' typed Object.
          If Type.GetType(cFieldDescriptor.PropertyType.FullName) Is Nothing Then
            dt.Columns.Add(sColumnName, Type.GetType("System.Object"))
          Else
            dt.Columns.Add(sColumnName, Type.GetType(cFieldDescriptor.PropertyType.FullName))
          End If
        Else
          sDataType = String.Empty
          ' Maps the numeric field type to a .NET type name. A field type missing from this list
          ' leaves sDataType empty.
          Select Case CInt(cFieldDescriptor.ACTFieldType)
            Case 13
              sDataType = "System.DateTime"
            Case 15
              sDataType = "System.Decimal"
            Case 1
              sDataType = "System.String"
            Case 8
              sDataType = "System.Decimal"
            Case 10
              sDataType = "System.DateTime"
            Case 12
              sDataType = "System.DateTime"
            Case 9
              sDataType = "System.Decimal"
            Case 16
              sDataType = "System.String"
            Case 2
              sDataType = "System.String"
            Case 3
              sDataType = "System.String"
            Case 5
              sDataType = "System.String"
            Case 7
              sDataType = "System.Int32"
            Case 17
              sDataType = "System.String"
            Case 14
              sDataType = "System.Object"
            Case 11
              sDataType = "System.DateTime"
            Case 4
              sDataType = "System.String"
            Case 6
              sDataType = "System.String"
            Case 0
              sDataType = "System.Boolean"
          End Select
          ' Name lookups in a DataColumnCollection ignore case, so the upper-cased name finds
          ' the same column as sColumnName.
          ' If a field's column name coincides with one of the four columns added at the top,
          ' it stays String whatever the field type says.
          If EntityManager.ManagedEntity.Name.ToUpper & " " & EntityManager.ManagedEntity.Name.ToUpper & "ID" = sColumnName.ToUpper Or EntityManager.ManagedEntity.Name.ToUpper & " MANAGEUSERID" = sColumnName.ToUpper Or EntityManager.ManagedEntity.Name.ToUpper & " CREATEUSERID" = sColumnName.ToUpper Or EntityManager.ManagedEntity.Name.ToUpper & " EDITUSERID" = sColumnName.ToUpper Then
            sDataType = "System.String"
          End If
          ' Swapping a column's type means removing it and adding it again. That drops any values
          ' it held and moves it to the end of the table, so this is best done before rows are
          ' loaded.
          If Not sDataType = dt.Columns(sColumnName.ToString.ToUpper).DataType.FullName Then
            dt.Columns.Remove(sColumnName.ToString.ToUpper)
            dt.Columns.Add(sColumnName, Type.GetType(sDataType))
          End If
        End If
      Next
      ' Each check uses the mixed-case name but adds an upper-cased one. The lookup ignores case,
      ' so a second call finds the column and does not add it twice.
      If dt.Columns("Completed") Is Nothing Then dt.Columns.Add("Completed".ToUpper, Type.GetType("System.Boolean"))
      If dt.Columns("PositionInList") Is Nothing Then dt.Columns.Add("PositionInList".ToUpper, Type.GetType("System.Int32"))
      If dt.Columns("ColorInList") Is Nothing Then dt.Columns.Add("ColorInList".ToUpper, Type.GetType("System.Int32"))
      If dt.Columns("ParentEntityID") Is Nothing Then dt.Columns.Add("ParentEntityID".ToUpper, Type.GetType("System.String"))
      If dt.Columns("ParentEntityName") Is Nothing Then dt.Columns.Add("ParentEntityName".ToUpper, Type.GetType("System.String"))
      If dt.Columns("ChildEntityID") Is Nothing Then dt.Columns.Add("ChildEntityID".ToUpper, Type.GetType("System.String"))
      If dt.Columns("ChildEntityName") Is Nothing Then dt.Columns.Add("ChildEntityName".ToUpper, Type.GetType("System.String"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' Derives a field's column name for SQL views. It takes the alias, else the column name, else
  ''' the display name, in upper case. The seven list-tracking aliases keep their mixed case
  ''' instead. These exact-case tests only fire on an exact match: alias "ColorInList" stays
  ''' "ColorInList", but alias "colorinlist" becomes "COLORINLIST".
  ''' </summary>
  Public Shared Function GetColumnNameFromDescriptorforSQLViews(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
    Dim sColumnName As String
    Try
      sColumnName = String.Empty
      If Not cFieldDescriptor.Alias Is Nothing Then
        sColumnName = cFieldDescriptor.Alias.ToString.ToUpper
      ElseIf Not cFieldDescriptor.ColumnName Is Nothing Then
        sColumnName = cFieldDescriptor.ColumnName.ToString.ToUpper
      Else
        sColumnName = cFieldDescriptor.DisplayName.ToString.ToUpper
      End If
      If cFieldDescriptor.Alias = "Completed" Then sColumnName = "Completed"
      If cFieldDescriptor.Alias = "PositionInList" Then sColumnName = "PositionInList"
      If cFieldDescriptor.Alias = "ColorInList" Then sColumnName = "ColorInList"
      If cFieldDescriptor.Alias = "ParentEntityID" Then sColumnName = "ParentEntityID"
      If cFieldDescriptor.Alias = "ParentEntityName" Then sColumnName = "ParentEntityName"
      If cFieldDescriptor.Alias = "ChildEntityID" Then sColumnName = "ChildEntityID"
      If cFieldDescriptor.Alias = "ChildEntityName" Then sColumnName = "ChildEntityName"
      Return sColumnName
    Catch ex As Exception
      ' On any error the name is logged and the caller gets Nothing instead of an exception.
      LogError.Write(ex, "GetColumnNameFromDescriptor")
      Return Nothing
    End Try
  End Function

End Class
