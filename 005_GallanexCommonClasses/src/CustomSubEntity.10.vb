' Shared helpers for a custom sub-entity: two picker methods open selection dialogs preloaded with
' a sub-entity's current companies or opportunities and return the user's new choice, or Nothing
' when the dialog is not confirmed. GetValueFromParent resolves a parent entity's manager, narrows
' its records to one ID and returns the value of the field whose alias matches. A form Activated
' handler adds contact address and contact fields to a picker list once. The grid section
' validates custom tab names and builds Janus GridEX columns from a manager's field descriptors,
' either as a capped default layout or as one column per descriptor.
Imports ACTAPI = Act.Framework.MutableEntities

Imports System.ComponentModel
Imports System.Reflection

Imports DevExpress.XtraEditors
Imports Act.Framework.CustomEntities

Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Imports Act.Shared.Collections
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity

#Region "Selection Pickers"

    ''' <summary>
    ''' Preselects the item's current companies through GetCompanies(Nothing); with no item the
    ''' dialog opens with SelectedCompanies left as Nothing. Only a DialogResult of OK returns the
    ''' dialog's selection; Cancel or closing the form gives Nothing, so callers must treat Nothing
    ''' as "no change" rather than "no companies".
    ''' </summary>
    Public Shared Function GetCompaniesFromPicker(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String) As CompanyList
        Try
            Dim oSelectedCompanies As CompanyList = Nothing
            'Set the old Selected companies 
            If cCustomSubEntityGallanex IsNot Nothing Then
                oSelectedCompanies = cCustomSubEntityGallanex.GetCompanies(Nothing)
            End If
            Dim oFrmSelect As New Views.frmSelectGroupCompany(HostFramework, sEntityName)
            oFrmSelect.SelectedCompanies = oSelectedCompanies
            ' The same selection form serves more than one entity kind, so the mode is set
            ' explicitly before ShowDialog.
            oFrmSelect.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Company
            If oFrmSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return oFrmSelect.SelectedCompanies
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as the company picker: read the current selection, show the dialog, return its
    ''' selection on OK and Nothing otherwise.
    ''' </summary>
    Public Shared Function GetOpportunitiesFromPicker(ByVal HostFramework As ActFramework, ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal sEntityName As String) As OpportunityList
        Try
            Dim oSelectedOpportunities As OpportunityList = Nothing
            'Set the old selected opportunities 
            If cCustomSubEntityGallanex IsNot Nothing Then
                If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    oSelectedOpportunities = CType(CallByName(cCustomSubEntityGallanex, "GetOpportunities", CallType.Method, New Object() {New SortCriteria() {New SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_OPPORTUNITY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}}), OpportunityList)
                End If
            End If
            ' The dialog takes the shared application reference from CommonPlugin.ACTAPP as well
            ' as the framework passed in.
            Dim oFrmSelect As New Views.frmSelectOpportunities(CommonPlugin.ACTAPP, HostFramework)
            oFrmSelect.SelectedOpportuinities = oSelectedOpportunities
            If oFrmSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return oFrmSelect.SelectedOpportuinities
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Resolves the parent entity's descriptor by name, gets its sub-entity manager and hands off
    ''' to the manager-based overload. An unknown parent name, or a descriptor without a manager,
    ''' returns Nothing without an error; exceptions are rethrown with Throw so the original stack
    ''' trace is kept.
    ''' </summary>
    Public Shared Function GetValueFromParent(ByVal HostFramework As ActFramework, _
                                              ByVal sAliasName As String, _
                                             ByVal sParentEntityName As String, _
                                             ByVal sParentEntityID As String, _
                                             ByVal cSubEntityItem As CustomSubEntityGallanex, _
                                             ByVal RTFBox As RichTextBox) As [Object]
        Try
            Dim ENDesc As CustomEntityDescriptor = Nothing
            Dim ESubMngr As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            ENDesc = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sParentEntityName)
            If ENDesc IsNot Nothing Then
                ESubMngr = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(ENDesc)
            End If
            If ESubMngr IsNot Nothing Then
                Return GetValueFromParent(sAliasName, ESubMngr, sParentEntityID, cSubEntityItem, RTFBox)
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing unless the manager has fields aliased ParentEntityID and ParentEntityName,
    ''' even though neither descriptor is read afterwards. When both exist, it fetches the record
    ''' whose ID equals sParentEntityID and returns the value of its first field whose alias matches
    ''' sAliasName, ignoring case. A matching field whose value is Nothing is skipped, so the result
    ''' can come from a later descriptor with the same alias, or be Nothing.
    ''' </summary>
    Public Shared Function GetValueFromParent(ByVal sAliasName As String, _
                                             ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                             ByVal sParentEntityID As String, _
                                             ByVal cSubEntityItem As CustomSubEntityGallanex, _
                                             ByVal RTFBox As RichTextBox) As [Object]
        Dim EntityIDFieldNameFD As CustomEntityFieldDescriptor = Nothing
        Dim EnityNameFieldNameFD As CustomEntityFieldDescriptor = Nothing
        EntityIDFieldNameFD = GetFieldDescriptorByAlias("ParentEntityID", cParentEntityManager)
        EnityNameFieldNameFD = GetFieldDescriptorByAlias("ParentEntityName", cParentEntityManager)
        Dim oFieldsToRetrieve() As SortCriteria = Nothing
        Dim oCriteria(0) As IFilterCriteria
        If EntityIDFieldNameFD IsNot Nothing And EnityNameFieldNameFD IsNot Nothing Then
            If cParentEntityManager IsNot Nothing Then

                Try
                    ' A sParentEntityID that is not a GUID throws here. The catch below logs and
                    ' absorbs it, so the function returns Nothing instead of raising.
                    Dim ID As New System.Guid(sParentEntityID)
                    ' Filtering on "ID" with the parsed GUID restricts the retrieval to the single
                    ' requested parent record instead of the whole table.
                    oCriteria(0) = FilterCriteria(cParentEntityManager, "ID", ComparisonFilterCriteria.Operation.Equals, New System.Guid(sParentEntityID))
                    'Gets only the sent ID
                    Dim oEntities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                    oEntities = GetEntityList(cParentEntityManager, oFieldsToRetrieve, oCriteria)

                    If oEntities IsNot Nothing Then

                        ' The search below walks oEntities.FieldDescriptors, so every custom field
                        ' descriptor of the manager is appended to the list first; a field that is
                        ' not in that collection can never be matched by alias.
                        Dim cFields() As CustomEntityFieldDescriptor = cParentEntityManager.GetCustomEntityFieldDescriptors()
                        For intLoop As Integer = 0 To cFields.Length - 1
                            Dim cDescriptor As CustomEntityFieldDescriptor = cFields(intLoop)
                            oEntities.FieldDescriptors.Add(cDescriptor)
                        Next

                        For Each oenty As CustomSubEntityGallanex In oEntities
                            ' The match uses Guid.ToString, which gives the lowercase hyphenated
                            ' form. An ID passed in uppercase or with braces parses and passes the
                            ' filter above, but fails this comparison, and the function then
                            ' returns Nothing.
                            If oenty.ID.ToString = sParentEntityID Then
                                For Each cCustomFieldDescriptor As CustomEntityFieldDescriptor In oEntities.FieldDescriptors
                                    Try
                                        If cCustomFieldDescriptor.Alias IsNot Nothing = True Then
                                            If cCustomFieldDescriptor.Alias.ToUpper = sAliasName.ToUpper Then
                                                If cCustomFieldDescriptor.GetValue(oenty) IsNot Nothing Then
                                                    ' The field type with value 5 has its stored text
                                                    ' run through RTF.ConvertRTFtoTXT using the caller's
                                                    ' RichTextBox, so the plain text is returned; every
                                                    ' other type returns the raw value from GetValue.
                                                    Select Case cCustomFieldDescriptor.ACTFieldType
                                                        Case CType(5, FieldDataType)
                                                            Return (RTF.ConvertRTFtoTXT(CStr(cCustomFieldDescriptor.GetValue(oenty)), RTFBox))
                                                        Case Else
                                                            Return cCustomFieldDescriptor.GetValue(oenty)
                                                    End Select
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' The rethrown error reaches the outer Catch, which logs
                                        ' it, so a failure reading one field ends the whole search
                                        ' with Nothing rather than moving on to the next
                                        ' descriptor.
                                        Throw
                                    End Try
                                Next
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' Errors from building the filter, the retrieval or the field reads are logged
                    ' under this name and the function falls through to return Nothing.
                    LogError.Write(ex, "GetValueFromParent")
                End Try
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' This handler runs on the first activation of the picker form only, so the fields are added
    ''' once. sender must be a Control that contains a control named listFromGrid whose DataSource
    ''' is a ContactList.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(sender As Object, e As EventArgs)
        ' Unhooking comes before any other work, so the handler is gone even if a later step
        ' throws. The cast requires sender to be a Form.
        RemoveHandler CType(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated

        ' listFromGrid is typed Object, so DataSource is resolved late bound, and the cast to
        ' ContactList fails at run time if the grid holds any other list type.
        Dim listFromGrid As Object = ACTAPPFunctions.FindControlByName("listFromGrid", CType(sender, Control))
        ' The check is on CommonPlugin.ACTAPP, but the framework itself is read from
        ' CommonPlugin.ACTFM.
        If CommonPlugin.ACTAPP IsNot Nothing Then
            Dim fm As ActFramework = CommonPlugin.ACTFM
            Dim cfd As ContactFieldDescriptor
            '3/29/2017 Add more fields to the picker
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
            cfd = fm.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
            If cfd IsNot Nothing Then CType(listFromGrid.DataSource, ContactList).FieldDescriptors.Add(cfd)
        End If
    End Sub

#Region "Grid Populate"

    ''' <summary>
    ''' Checks run in a fixed order; the first rule broken shows its message box and returns False,
    ''' so a name breaking several rules reports only the first. For example, "Contacts2" fails the
    ''' "Contact" prefix rule and "MyActivityLog" fails the "Activity" rule. A Nothing tableName
    ''' throws on .Length; the Catch logs it and the method returns False without a message.
    ''' </summary>
    Public Shared Function isGoodCustomTableName(ByVal tableName As String) As Boolean
        Try

            ' Up to 20 characters are accepted and 21 are rejected. An empty name passes this
            ' check and is caught by the blank check next.
            If tableName.Length > 20 Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_is_too_long, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If tableName.Length = 0 Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Blank, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The reserved words are compared against the whole name after uppercasing, so
            ' "select" is rejected while "SELECTED" or "MyWhere" pass these checks.
            If tableName.ToUpper = "CASE" Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Cannot_Use + " 'CASE'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "UNION" Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Cannot_Use + " 'UNION'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "WHERE" Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Cannot_Use + " 'WHERE'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "SELECT" Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Cannot_Use + " 'SELECT'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "FROM" Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Cannot_Use + " 'FROM'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Prefix rules match only at the start: "Contacts" is rejected, "MyContact" is not.
            ' "Notes..." names hit the "Notes" message before the "Note" check is reached.
            If tableName.ToUpper().StartsWith("Contact".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_StartWith + " 'Contact'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().StartsWith("Company".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_StartWith + " 'Company'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().StartsWith("Group".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_StartWith + " 'Group'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().StartsWith("Notes".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_StartWith + " 'Notes'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().StartsWith("Note".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_StartWith + " 'Note'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().StartsWith("History".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_StartWith + " 'History'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Contains rules match anywhere in the name, so "SiteActivityLog" is rejected as well
            ' as "Activity".
            If tableName.ToUpper().Contains("Activity".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Contains + " 'Activity'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().Contains("Opportunity".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Contains + " 'Opportunity'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().Contains("Document".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Contains + " 'Document'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper().Contains("Documents".ToUpper()) Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Contains + " 'Documents'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The name is compared after uppercasing, so "gallanex_x" is rejected as well.
            If tableName.ToUpper().Contains("GALLANEX_") Then
                MessageBox.Show(Culture.Resources.UIStrings.Tab_name_invalid_Contains + " 'Gallanex_'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            'No problem
            Return True
        Catch ex As Exception
            ' Any unexpected error is logged and the method returns False without a message box.
            LogError.Write(ex, "isGoodCustomTableName")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Adds three fixed columns, then at most 10 descriptor columns in two passes. The first pass
    ''' takes writable fields whose display name contains the entity name; the second fills the
    ''' remaining slots. lCount counts only descriptor columns, so the grid gets up to 13 columns.
    ''' Example: entity "Visit" with 12 writable fields named "Visit ...": the first ten are added
    ''' and the second pass adds none.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX,
                                                 ByVal EntityManager As CustomEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean)

        Try
            'Add the default fields
            Dim lCount As Integer = 0
            ' The three fixed columns are created before the count starts and use the types 1, 12
            ' and 0 passed as FieldDataType values.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), EntityManager.ManagedEntity.Name, _
                                                                         "Record Manager", "Record_Manager", "Record Manager", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(12, FieldDataType), EntityManager.ManagedEntity.Name, _
                                                                        "Create Date", "CREATE_DATE", "Create Date", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(0, FieldDataType), EntityManager.ManagedEntity.Name, _
                                                                      "Completed", "Completed", "Completed", lVisible)

            'Add the fields named after the entity
            For Each cDesc As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
                ' Once ten descriptor columns exist, the remaining descriptors are still iterated
                ' but skipped.
                If lCount < 10 Then
                    If cDesc.Alias IsNot Nothing = True Then
                        'Create the alias to look up
                        Select Case cDesc.Alias.ToUpper()
                            ' These aliases are excluded in both passes, whatever their type or
                            ' writability.
                            Case "ColorInList".ToUpper(), "PositionInList".ToUpper(), "ChildEntityID".ToUpper(), "ChildEntityName".ToUpper(), "ParentEntityID".ToUpper(), "ParentEntityName".ToUpper()
                                'do nothing these should not be visible
                            Case Else

                                If cDesc.IsReadOnly = False Then
                                    ' The match ignores case: for entity "Task", a display name
                                    ' "Task Owner" or "subtask date" is taken in this pass.
                                    If cDesc.DisplayName.ToUpper().Contains(EntityManager.ManagedEntity.Name.ToUpper()) Then

                                        Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, cDesc.ACTFieldType, EntityManager.ManagedEntity.Name, _
                                                                                                         cDesc.DisplayName, cDesc.Alias, cDesc.DisplayName, lVisible)
                                        lCount = lCount + 1
                                    End If
                                End If
                        End Select
                    End If
                End If
            Next
            'rest of the fields
            For Each cDesc As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
                If lCount < 10 Then
                    If cDesc.Alias IsNot Nothing = True Then
                        'Create the alias to look up
                        Select Case cDesc.Alias.ToUpper()
                            Case "ColorInList".ToUpper(), "PositionInList".ToUpper(), "ChildEntityID".ToUpper(), "ChildEntityName".ToUpper(), "ParentEntityID".ToUpper(), "ParentEntityName".ToUpper()
                                'do nothing these should not be visible
                            Case Else
                                ' Excluding names that contain the entity name keeps the second
                                ' pass from adding a column the first pass already created.
                                If cDesc.IsReadOnly = False AndAlso Not cDesc.DisplayName.ToUpper().Contains(EntityManager.ManagedEntity.Name.ToUpper()) Then

                                    Select Case cDesc.ACTFieldType
                                        ' The second pass fills the remaining slots with writable
                                        ' fields of types 1, 8 and 10 only, in descriptor order,
                                        ' that the first pass did not take.
                                        Case CType(1, FieldDataType), CType(8, FieldDataType), CType(10, FieldDataType)
                                            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, cDesc.ACTFieldType, EntityManager.ManagedEntity.Name, _
                                                                                                                             cDesc.DisplayName, cDesc.Alias, cDesc.DisplayName, lVisible)
                                            lCount = lCount + 1
                                    End Select
                                End If
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

	''' <summary>
	''' Convenience overload that calls the full version with lUpdateCaption set to False.
	''' </summary>
	Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX,
													 ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
													 ByVal lVisible As Boolean, ByVal lAsParent As Boolean)
		AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, lVisible, lAsParent, False)
	End Sub
	''' <param name="lAsParent">Add as parent.  Parents are denoted by :xxx.  This should not be used to make columns from subtables.</param>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                                                     ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean, ByVal lAsParent As Boolean, ByVal lUpdateCaption As Boolean)
		Try
            ' Fails fast on a missing manager before any column is created. Then it adds an ID
            ' column keyed by entity name plus "ID", for example "VisitID", followed by one column
            ' per custom field descriptor, with no cap and no alias exclusions.
            If EntityManager Is Nothing Then Throw New Exception("EntityManager can not be null: AddColumnsFromFieldDescriptors()")
            'Add the default fields
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), EntityManager.ManagedEntity.Name, _
                                                                     EntityManager.ManagedEntity.Name & "ID", EntityManager.ManagedEntity.Name & "ID", EntityManager.ManagedEntity.Name & "ID", lVisible)

            'Add the normal fields
            For Each cDesc As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
                ' Each column's field name is the entity name, a space and the display name, for
                ' example "Visit Notes" for entity "Visit" and field "Notes".
                Dim FieldName As String = EntityManager.ManagedEntity.Name & " " & cDesc.DisplayName
                ' A column is visible only when the caller asks for visible columns and the field
                ' is writable; read-only fields always get hidden columns.
                Dim lLocalVisible As Boolean = lVisible
                If lLocalVisible = True AndAlso cDesc.IsReadOnly = False Then
                    lLocalVisible = True
                Else
                    lLocalVisible = False
                End If
                Dim NewColumn As New Janus.Windows.GridEX.GridEXColumn()

                Dim lDisplayName As String = String.Empty
                ' In parent mode the entity name is appended to the caption, so "Notes" of "Visit"
                ' becomes "Notes Visit", which tells it apart from a same-named field of the
                ' child.
                If lAsParent Then
                    lDisplayName = cDesc.DisplayName & " " & EntityManager.ManagedEntity.Name
                Else
                    lDisplayName = cDesc.DisplayName
                End If
                Dim sAlias As String = String.Empty
                ' A descriptor without an alias falls back to its display name, so the column
                ' always has a non-empty key when the display name has one.
                If cDesc.Alias IsNot Nothing Then
                    sAlias = cDesc.Alias
                Else
                    sAlias = cDesc.DisplayName
                End If
				Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, cDesc.ACTFieldType, EntityManager.ManagedEntity.Name,
													FieldName, sAlias, lDisplayName, lLocalVisible, lUpdateCaption)

            Next


        Catch ex As Exception
            ' Rethrowing with Throw keeps the original stack trace for the caller.
            Throw
        End Try
    End Sub

#End Region

End Class
   
