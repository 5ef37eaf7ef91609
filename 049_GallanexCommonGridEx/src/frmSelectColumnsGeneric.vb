' A dialog for choosing which columns of a grid are shown and in what order. The constructor
' stores the host objects, loads preferences and the views table when none are passed, and sets
' the entity check boxes from the database type. It then calls PopulateEntities and
' PopulateListsSQL. PopulateListsSQL adds columns to the grid from field descriptors, decides
' which columns the chooser offers, and splits them into a visible list and an available list that
' back the two list boxes. SaveSelectedFields writes Visible and Position back to the grid, and
' every option change calls it before rebuilding so pending choices survive the rebuild.
Imports Gallanex.Common.Classes

Public Class frmSelectColumnsGeneric
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Hidden grid columns the user may add, each wrapped in an ObjectNamed with its display text.
    ''' Bound to lbAvail and rebuilt by PopulateListsSQL.
    ''' </summary>
    Private mAvailableFields As New ArrayList
    ''' <summary>
    ''' Visible grid columns, in the order SaveSelectedFields turns into grid positions 0, 1, 2 and
    ''' so on. Bound to lbVisible, and GetSelectedFields returns this same list.
    ''' </summary>
    Private mVisibleFields As New ArrayList

    Private _GridEx As Janus.Windows.GridEX.GridEX
    Private _Preferences As Preferences_Impact
    Private _oDSsubItems As DataSet
    Private _AvailViewsDataTable As ModuleOptions.AvailViewsDataTable

    Private _IncludeWebServices As Boolean = False
    Private _IncludeCustomFields As Boolean = False
    ''' <summary>
    ''' When set, the names come from its managed entity, and PopulateListsSQL adds that entity's
    ''' own columns first. PopulateEntities fills the parent and child combos only while this is
    ''' set.
    ''' </summary>
    Dim _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Dim _EntityName As String = String.Empty
    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Compared against ACTTableName values in the constructor's Select Case, and cast to
    ''' ACTTableName when a column is handed to the column editor.
    ''' </summary>
    Dim HostDatabasesType As Object

    Private Property Preferences() As Preferences_Impact
        Get
            Return _Preferences
        End Get
        Set(ByVal Value As Preferences_Impact)
            _Preferences = Value
        End Set
    End Property

    Private Property AvailViewsDataTable() As ModuleOptions.AvailViewsDataTable
        Get
            Return _AvailViewsDataTable
        End Get
        Set(ByVal Value As ModuleOptions.AvailViewsDataTable)
            _AvailViewsDataTable = Value
        End Set
    End Property
    Private Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _GridEx
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            _GridEx = Value
        End Set
    End Property
    Private Property IncludeCustomFields() As Boolean
        Get
            Return _IncludeCustomFields
        End Get
        Set(ByVal Value As Boolean)
            _IncludeCustomFields = Value
        End Set
    End Property
    Private Property IncludeWebServices() As Boolean
        Get
            Return _IncludeWebServices
        End Get
        Set(ByVal Value As Boolean)
            _IncludeWebServices = Value
        End Set
    End Property
    ''' <summary>
    ''' Prefers the managed entity's display name whenever a manager is set, and otherwise falls
    ''' back to the stored name.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.DisplayName
            End If
            Return _EntityName
        End Get
    End Property
    ''' <summary>
    ''' While a manager is set, the getter ignores the stored value, so assigning this property then
    ''' has no visible effect. Callers use the returned name, in upper case plus a space, as the
    ''' DataMember prefix of the entity's own columns.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.Name.ToString
            End If
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    Private Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property
    Public AssemblyInfo As New AssemblyInfo
    Private _SQLMode As Boolean = False


    ''' <summary>
    ''' EntityManager arrives as Object and is converted on assignment to the typed property, so it
    ''' must be Nothing or a CustomSubEntityManager of CustomSubEntityGallanex. Inside this
    ''' constructor the parameter names shadow the properties, so bare EntityManager below means the
    ''' parameter.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Gridex As Janus.Windows.GridEX.GridEX, ByVal HostDatabasesType As Object, ByVal EntityName As String, ByVal EntityManager As Object, ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, ByVal Preferences As Preferences_Impact)
        InitializeComponent()
        Me.HostDatabasesType = HostDatabasesType
        Me.GridEx = Gridex
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.Preferences = Preferences
        ' Without preferences from the caller, they are built from the user's Personal folder, the
        ' workgroup path of the supplemental file manager and the current database.
        If Me.Preferences Is Nothing Then
            Me.Preferences = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
        End If
        ' PopulateEntities loops over this table's rows, so a table is loaded from preferences
        ' when the caller passes none.
        If AvailViewsDataTable Is Nothing Then
            AvailViewsDataTable = Me.Preferences.LoadModulesDataSet(Me.HostFramework)
        End If
        Me.AvailViewsDataTable = AvailViewsDataTable
        ' Read after both EntityName and EntityManager are assigned, so the caption shows the
        ' manager's entity name whenever a manager was passed.
        Me.Text = Me.EntityName & " columns layout"
        ' For each built-in manager, the matching entity box is checked and locked so its columns
        ' are always loaded. An unknown type throws, and the form is not built.
        Select Case Me.HostDatabasesType
            Case ACTData.ACTTableName.CTLMgr
                Me.chkShowContact.Checked = True
                Me.chkShowContact.Enabled = False
                Me.pnlSelectors.Visible = False
            Case ACTData.ACTTableName.ContactMgr
                ' customize columns for contacts.
                Me.pnlSelectors.Enabled = False
                Me.chkShowContact.Checked = True
                Me.chkShowContact.Enabled = False
                Me.pnlSelectors.Visible = True

            Case ACTData.ACTTableName.CompaniesMgr
                Me.chkShowCompany.Checked = True
                Me.chkShowCompany.Enabled = False
                Me.pnlSelectors.Visible = False

            Case ACTData.ACTTableName.GroupsMgr
                Me.chkShowGroup.Checked = True
                Me.chkShowGroup.Enabled = False
                Me.pnlSelectors.Visible = False

            Case ACTData.ACTTableName.OpportunityMgr
                Me.chkShowOpportunity.Checked = True
                Me.chkShowOpportunity.Enabled = False
                Me.pnlSelectors.Visible = False

            Case ACTData.ACTTableName.ProjectMgr
                Me.pnlSelectors.Visible = True
            Case ACTData.ACTTableName.SyncItemMgr
                Me.pnlSelectors.Visible = True
            Case ACTData.ACTTableName.Users
                Me.pnlSelectors.Visible = False
            ' Each related-entity box is enabled only when its bit is set in the entity's
            ' ParentEntity flags. For example, with the contact and Company bits set, Contact and
            ' Company are enabled while Group and Opportunity are disabled. None of these boxes is
            ' checked here, and the parameter must not be Nothing in this case.
            Case ACTData.ACTTableName.CustomEntityManager
                Me.pnlSelectors.Visible = True
                If (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.contact) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.contact Then
                    Me.chkShowContact.Enabled = True
                Else
                    Me.chkShowContact.Enabled = False
                End If

                If (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.Company) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.Company Then
                    Me.chkShowCompany.Enabled = True
                Else
                    Me.chkShowCompany.Enabled = False
                End If

                If (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.Group) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.Group Then
                    Me.chkShowGroup.Enabled = True
                Else
                    Me.chkShowGroup.Enabled = False
                End If

                If (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.opportunity) = Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity.opportunity Then
                    Me.chkShowOpportunity.Enabled = True
                Else
                    Me.chkShowOpportunity.Enabled = False
                End If
            Case Else
                Throw New Exception("Customize Columns Error: DatabasesType is not supported. Type=" + Me.HostDatabasesType.ToString)
        End Select

        ' Each populate step has its own Try, so a failure in one is logged and the form still
        ' opens with whatever was loaded.
        Try
            Me.PopulateEntities()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateEntities")
        End Try
        Try
            Me.PopulateListsSQL(False)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateListsSQL")
        End Try
        ' Handlers are attached only after setup, so the Checked values set above and in
        ' PopulateEntities do not start save-and-rebuild cycles before the lists exist.
        AddHandler chkShowSystemFields.CheckedChanged, AddressOf chkShowSystemFields_CheckedChanged
        AddHandler chkShowTableNames.CheckedChanged, AddressOf chkShowTableNames_CheckedChanged

        AddHandler chkShowContact.CheckedChanged, AddressOf chkShowContact_CheckedChanged
        AddHandler chkShowCompany.CheckedChanged, AddressOf chkShowCompany_CheckedChanged
        AddHandler chkShowGroup.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
        AddHandler chkShowOpportunity.CheckedChanged, AddressOf chkShowOpportunity_CheckedChanged
        AddHandler chkShowParent.CheckedChanged, AddressOf chkShowParent_CheckedChanged
        AddHandler chkShowChild.CheckedChanged, AddressOf chkShowChild_CheckedChanged
    End Sub
    ''' <summary>
    ''' Fills the parent and child combos with identical items in the same order: "(none)" first,
    ''' then every view whose custom table name differs case-insensitively from EntityName. It then
    ''' preselects the child that the grid's root table tag names.
    ''' </summary>
    Private Sub PopulateEntities()
        Dim Index As Integer
        Try
            UiCboDisplayParent.Items.Clear()
            UiCboDisplayChildren.Items.Clear()
            ' The switch must equal "TRUE" exactly, since the comparison is case-sensitive. Only
            ' then are the entity boxes relabelled from preferences.
            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                chkShowContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
                chkShowCompany.Text = Preferences.GetValue("ACT.Entity.Company.Text")
                chkShowGroup.Text = Preferences.GetValue("ACT.Entity.Group.Text")
                chkShowOpportunity.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
            End If
            Dim ContactRowFound As Boolean = False
            Dim CompanyRowFound As Boolean = False
            Dim GroupRowFound As Boolean = False

            ' The "(none)" entries carry an empty Value and always sit at index 0.
            UiCboDisplayParent.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("", "(none)"))
            UiCboDisplayChildren.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("", "(none)"))

            Dim Row As ModuleOptions.AvailViewsRow
            For Each Row In AvailViewsDataTable.Rows
                ' Without an entity manager no views are added, so both combos hold only "(none)".
                If EntityManager IsNot Nothing AndAlso Row.ViewCustomTableName.ToUpper <> EntityName.ToUpper Then

                    Me.UiCboDisplayParent.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Row.ViewCustomTableName, Row.ViewCustomTableDisplayName))
                    Me.UiCboDisplayChildren.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Row.ViewCustomTableName, Row.ViewCustomTableDisplayName))

                End If
            Next
            UiCboDisplayParent.DisplayMember = "Name"
            UiCboDisplayParent.DataMember = "Value"
            UiCboDisplayChildren.DisplayMember = "Name"
            UiCboDisplayChildren.DataMember = "Value"
            ' The tag text after its first "|" names the child table. For example, the tag
            ' "X|CUST_ORDERS" matches the item whose Value is "CUST_ORDERS". A tag with no "|"
            ' gives IndexOf = -1, so the whole tag is compared. An empty remainder is skipped so
            ' that "(none)" is never matched.
            If GridEx.RootTable.Tag IsNot Nothing Then
                Index = 0
                For Each ComboBoxItem As Janus.Windows.EditControls.UIComboBoxItem In UiCboDisplayParent.Items
                    If CType(ComboBoxItem.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value = GridEx.RootTable.Tag.ToString.Substring(GridEx.RootTable.Tag.ToString.IndexOf("|") + 1) _
                       AndAlso GridEx.RootTable.Tag.ToString.Substring(GridEx.RootTable.Tag.ToString.IndexOf("|") + 1) <> String.Empty Then
                        ' The index found in the parent combo is valid for the child combo because
                        ' both were filled with the same items.
                        UiCboDisplayChildren.SelectedIndex = Index
                        UiCboDisplayChildren.Enabled = True
                        chkShowChild.Checked = True
                        Exit For
                    End If
                    Index = Index + 1
                Next
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub
    ''' <summary>
    ''' lUpdateCaption is passed to every AddColumnsFromFieldDescriptors call, and only the Refresh
    ''' button passes True. Both field lists are rebuilt from the grid's current Visible flags and
    ''' positions, so SaveSelectedFields must run first or pending list edits are lost.
    ''' </summary>
    Public Sub PopulateListsSQL(ByVal lUpdateCaption As Boolean)
        Dim GridColumn As Janus.Windows.GridEX.GridEXColumn
        Dim lParentEntityTableName As String
        Dim SubGridColumnIndex As Integer
        Try
            ' The speed warning is cleared here and recomputed by DisplayWarning at the end.
            lblSpeedWarning.Visible = False
            mAvailableFields.Clear()
            mVisibleFields.Clear()
            ' Columns are added to the grid in a fixed order: the managed entity, then each
            ' checked related entity. Contacts gets True as its fourth argument only when a
            ' manager is present.
            If EntityManager IsNot Nothing Then
                Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, False, False, lUpdateCaption)
            End If
            If chkShowContact.Checked Then
                If EntityManager IsNot Nothing Then
                    Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, True, lUpdateCaption)
                Else
                    Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, False, lUpdateCaption)
                End If
            End If
            If chkShowCompany.Checked Then
                Gallanex.Common.Classes.Companies.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, lUpdateCaption)
            End If
            If chkShowGroup.Checked Then
                Gallanex.Common.Classes.Groups.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, lUpdateCaption)
            End If
            If chkShowOpportunity.Checked Then
                Gallanex.Common.Classes.Opportunities.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, lUpdateCaption)
            End If

            ' This marker stays in place when no parent is chosen. The parent prefix test below
            ' then matches only a DataMember that starts with the marker itself.
            lParentEntityTableName = "NO_PARENT_ENTITY_SELECTED_XYZ"
            '
            ' Find and add columns for the selected entity parent
            '
            If chkShowParent.Checked AndAlso UiCboDisplayParent.SelectedIndex <> -1 Then
                ' Add the parent entity / entity manager columns
                lParentEntityTableName = CType(UiCboDisplayParent.SelectedItem.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value
                Dim oEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                oEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, lParentEntityTableName)


                Dim oSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                ' The parent's manager is looked up by table name. When none is found, no parent
                ' columns are added.
                oSubEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, lParentEntityTableName)
                If oSubEntityManager IsNot Nothing Then
                    ' Add the parent entity / entity manager columns
                    Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEx, oSubEntityManager, False, False, lUpdateCaption)
                End If
            End If

            '
            ' Set fieldchooser and Visible properties for all columns in the gridex
            '
            For Each GridColumn In GridEx.RootTable.Columns
                If GridColumn.Key.ToUpper.Contains("NO USERS") Then
                    Dim Test As String = ""
                End If

                ' Columns outside the entity's own prefix are offered in the chooser only if
                ' currently visible. The chain below then sets the flag again for every such
                ' column.
                If Not GridColumn.DataMember.ToString.ToUpper().StartsWith(EntityName.ToUpper() + " ") Then
                    GridColumn.ShowInFieldChooser = GridColumn.Visible
                End If

                ' Upper-case and mixed-case forms always compare equal, so this applies to any
                ' DataMember that contains a space. It upper-cases the table prefix and leaves the
                ' rest unchanged: "contact Name" becomes "CONTACT Name". The prefix tests below
                ' and DisplayWarning rely on this.
                If GridColumn.DataMember.IndexOf(" ") <> -1 AndAlso (GridColumn.DataMember.Substring(0, GridColumn.DataMember.IndexOf(" ")).ToUpper & GridColumn.DataMember.Substring(GridColumn.DataMember.IndexOf(" ")).ToUpper) = GridColumn.DataMember.ToUpper Then
                    GridColumn.DataMember = GridColumn.DataMember.Substring(0, GridColumn.DataMember.IndexOf(" ")).ToUpper & GridColumn.DataMember.Substring(GridColumn.DataMember.IndexOf(" "))
                End If


                ' For a related-entity prefix, a checked box offers every column of that entity.
                ' An unchecked box offers only the columns already visible, so they can still be
                ' removed.
                If GridColumn.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToString.ToUpper) Then
                    If chkShowContact.Checked Then
                        GridColumn.ShowInFieldChooser = True
                    Else
                        GridColumn.ShowInFieldChooser = GridColumn.Visible
                    End If
                ElseIf GridColumn.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToString.ToUpper) Then
                    If chkShowCompany.Checked Then
                        GridColumn.ShowInFieldChooser = True
                    Else
                        GridColumn.ShowInFieldChooser = GridColumn.Visible
                    End If
                Else
                    If GridColumn.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToString.ToUpper) Then
                        If chkShowGroup.Checked Then
                            GridColumn.ShowInFieldChooser = True
                        Else
                            GridColumn.ShowInFieldChooser = GridColumn.Visible
                        End If
                    Else
                        If GridColumn.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ".ToString.ToUpper) Then
                            If chkShowOpportunity.Checked Then
                                GridColumn.ShowInFieldChooser = True
                            Else
                                GridColumn.ShowInFieldChooser = GridColumn.Visible
                            End If
                        Else
                            ' The entity's own columns are offered when system fields are shown or
                            ' when the column has a Tag. Otherwise they keep whatever
                            ' ShowInFieldChooser value they already had.
                            If GridColumn.DataMember.ToString.ToUpper.StartsWith(EntityName.ToUpper() + " ") Then
                                If chkShowSystemFields.Checked Then
                                    GridColumn.ShowInFieldChooser = True
                                ElseIf GridColumn.Tag IsNot Nothing Then
                                    GridColumn.ShowInFieldChooser = True
                                End If
                            Else
                                ' Parent columns follow the same rule as related entities, using
                                ' the prefix taken from the selected parent.
                                If GridColumn.DataMember.ToString.ToUpper.StartsWith(lParentEntityTableName.ToString.ToUpper + " ") Then
                                    If chkShowParent.Checked Then
                                        GridColumn.ShowInFieldChooser = True
                                    Else
                                        GridColumn.ShowInFieldChooser = GridColumn.Visible
                                    End If
                                Else
                                    GridColumn.ShowInFieldChooser = GridColumn.Visible
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            '
            ' Get all the columns from the grid in display order
            '
            For SubGridColumnIndex = 0 To GridEx.RootTable.Columns.Count - 1
                ' Reading by position rather than by collection index makes mVisibleFields follow
                ' on-screen order, which SaveSelectedFields later writes back unchanged.
                GridColumn = GridEx.RootTable.Columns.GetColumnInPosition(SubGridColumnIndex)
                If GridColumn.ShowInFieldChooser Then
                    If GridColumn.Visible Then
                        ' With table names shown, the label becomes the Tag's Name (for a
                        ' FieldDescriptor) or its TableName, plus the caption, with TBL_ and then
                        ' CUST_ stripped. For example, "TBL_CONTACT" with caption "Name" gives
                        ' "CONTACT Name". A missing Tag or member throws and falls back to the
                        ' DataMember.
                        Dim lText As String = GridColumn.Caption
                        ' Use the GridColumn caption like the rest of Impact and not the database field names
                        If Me.chkShowTableNames.Checked Then
                            Try
                                If TypeOf GridColumn.Tag Is Act.Framework.Database.FieldDescriptor Then
                                    lText = GridColumn.Tag.Name.ToString.ToUpper & " " & lText
                                Else

                                    ' Table names should display without the TBL_ prefix
                                    ' This is very important information to know as we use it a lot on the support desk.
                                    lText = GridColumn.Tag.TableName.ToString.ToUpper & " " & lText
                                End If
                                If lText.StartsWith("TBL_") Then
                                    lText = lText.Substring(4)
                                End If
                                If lText.StartsWith("CUST_") Then
                                    lText = lText.Substring(5)
                                End If
                            Catch ex As Exception
                                lText = GridColumn.DataMember
                            End Try

                        End If

                        mVisibleFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(GridColumn, lText))
                    Else
                        ' should the field be added to the available fields listbox
                        If Not chkShowSystemFields.Checked Then
                            Dim lText As String
                            Dim lShowColumn As Boolean = True
                            '     Add field to the available fields listbox except for hidden and system fields
                            '     this is determined based on the DataMember text.
                            '     Contact column name = contact_id and lookup for contact name = contact ; use that test to display columns in the available listbox
                            If GridColumn.DataMember.ToUpper.Contains(" ColorInList".ToUpper) Then
                                lShowColumn = False
                            End If
                            If GridColumn.DataMember.ToUpper.Contains(" PositionInList".ToUpper) Then
                                lShowColumn = False
                            End If
                            If GridColumn.DataMember.ToUpper.Contains(" PRIVATE".ToUpper) Then
                                lShowColumn = False
                            End If
                            If GridColumn.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then
                                lShowColumn = False
                            End If
                            If GridColumn.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then
                                lShowColumn = False
                            End If
                            If GridColumn.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then
                                lShowColumn = False
                            End If
                            If GridColumn.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then
                                lShowColumn = False
                            End If
                            If GridColumn.DataMember.ToUpper.Contains(EntityName.ToUpper + " " + EntityName.ToUpper() + "ID".ToUpper) Then
                                lShowColumn = False
                            End If
                            If lShowColumn Then
                                lText = GridColumn.Caption
                                ' Use the GridColumn caption like the rest of Impact and not the database field names
                                If Me.chkShowTableNames.Checked Then
                                    Try
                                        If TypeOf GridColumn.Tag Is Act.Framework.Database.FieldDescriptor Then
                                            lText = GridColumn.Tag.Name.ToString.ToUpper & " " & lText
                                        Else
                                            ' Table names should display without the TBL_ prefix
                                            ' This is very important information to know as we use it a lot on the support desk.
                                            lText = GridColumn.Tag.TableName.ToString.ToUpper & " " & lText
                                        End If
                                        If lText.StartsWith("TBL_") Then
                                            lText = lText.Substring(4)
                                        End If
                                        If lText.StartsWith("CUST_") Then
                                            lText = lText.Substring(5)
                                        End If
                                    Catch ex As Exception
                                        lText = GridColumn.DataMember
                                    End Try
                                End If
                                mAvailableFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(GridColumn, lText))
                            End If
                        Else
                            ' With system fields shown, every hidden column the chooser offers
                            ' goes to the available list without filtering.
                            Dim lText As String
                            lText = GridColumn.Caption
                            ' Use the GridColumn caption like the rest of Impact and not the database field names
                            If Me.chkShowTableNames.Checked Then
                                Try
                                    If TypeOf GridColumn.Tag Is Act.Framework.Database.FieldDescriptor Then
                                        lText = GridColumn.Tag.Name.ToString.ToUpper & " " & lText
                                    Else
                                        ' Table names should display without the TBL_ prefix
                                        ' This is very important information to know as we use it a lot on the support desk.
                                        lText = GridColumn.Tag.TableName.ToString.ToUpper & " " & lText
                                    End If
                                    If lText.StartsWith("TBL_") Then
                                        lText = lText.Substring(4)
                                    End If
                                    If lText.StartsWith("CUST_") Then
                                        lText = lText.Substring(5)
                                    End If
                                Catch ex As Exception
                                    lText = GridColumn.DataMember
                                End Try
                            End If
                            mAvailableFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(GridColumn, lText))
                        End If
                    End If
                End If
            Next


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try

        ' These run outside the Try, so after a failure partway the list boxes still show whatever
        ' was collected.
        FillAvailableList()
        FillVisibleList()
        DisplayWarning()
    End Sub
    ''' <summary>
    ''' Counts the distinct DataMember prefixes before the first space among the visible fields, and
    ''' shows the speed warning when there are more than two. For example, "CONTACT Name", "COMPANY
    ''' Name" and "ORDERS Total" give 3 and show it. A DataMember with no space makes Substring
    ''' throw, and the error is logged with the label left unchanged.
    ''' </summary>
    Private Sub DisplayWarning()
        Try
            Dim MultipleTables As New ArrayList
            Dim res As String

            For Each FieldObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed In mVisibleFields
                res = FieldObjectNamed.Value.DataMember.Substring(0, FieldObjectNamed.Value.DataMember.ToUpper.IndexOf(" "))
                If Not MultipleTables.Contains(res) Then
                    MultipleTables.Add(res)
                End If
            Next

            If MultipleTables.Count > 2 Then
                Me.lblSpeedWarning.Visible = True

            Else
                Me.lblSpeedWarning.Visible = False
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:DisplayWarning")
        End Try
    End Sub
    Private Sub FillAvailableList()
        Try
            ' Unbinding first makes the list box rebind to the same ArrayList, which raises no
            ' change events, so edits to mAvailableFields become visible.
            Me.lbAvail.DataSource = Nothing
            Me.lbAvail.Sorted = True
            Me.lbAvail.DataSource = mAvailableFields
            Me.lbAvail.DisplayMember = "Text"
            ' Add is enabled only when something can be added, and the first item is selected.
            If Me.lbAvail.Items.Count > 0 Then
                Me.lbAvail.SelectedIndex = 0
                Me.uiBtnAdd.Enabled = True
            Else
                Me.uiBtnAdd.Enabled = False
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:FillAvailableList")
        End Try

    End Sub
    ''' <summary>
    ''' Rebinds lbVisible the same way, sets Remove by whether the list has items, and reruns
    ''' DisplayWarning so every change to the visible list rechecks the warning.
    ''' </summary>
    Private Sub FillVisibleList()
        Try
            Me.lbVisible.DataSource = Nothing
            If mVisibleFields IsNot Nothing Then
                Me.lbVisible.DataSource = mVisibleFields
                Me.lbVisible.DisplayMember = "Text"
            End If
            If Me.lbVisible.Items.Count > 0 Then
                Me.lbVisible.SelectedIndex = 0
                Me.uiBtnRemove.Enabled = True
            Else
                Me.uiBtnRemove.Enabled = False
            End If
            DisplayWarning()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub
    ''' <summary>
    ''' Callers receive the live list that the dialog edits, in the order that becomes grid
    ''' positions.
    ''' </summary>
    Public Function GetSelectedFields() As ArrayList
        Return mVisibleFields
    End Function
    ''' <summary>
    ''' Hides every available column first, then shows each visible column with Position set to its
    ''' list index. For example, the list [B, A] gives B position 0 and A position 1. Save is
    ''' disabled afterwards because the grid now matches the lists.
    ''' </summary>
    Private Sub SaveSelectedFields()
        Try
            If mAvailableFields IsNot Nothing Then
                For Each ObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed In mAvailableFields
                    CType(ObjectNamed.Value, Janus.Windows.GridEX.GridEXColumn).Visible = False
                Next
            End If
            If mVisibleFields IsNot Nothing Then
                Dim Position As Integer = 0
                For Each ObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed In mVisibleFields
                    With CType(ObjectNamed.Value, Janus.Windows.GridEX.GridEXColumn)
                        .Visible = True
                        .Position = Position
                        Position += 1
                    End With
                Next
            End If

            Dim HiddenColumns As String = String.Empty
            HiddenColumns = "ParentEntityName|ChildEntityName"
            uiBtnSave.Enabled = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:SaveSelectedFields")
        End Try

    End Sub

    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            ' Move Up is enabled only when the selection is below the first row, and Move Down
            ' only when it is above the last row.
            Me.uiBtnMoveUp.Enabled = Me.lbVisible.SelectedIndex > 0
            Me.uiBtnMoveDown.Enabled = Me.lbVisible.SelectedIndex < Me.lbVisible.Items.Count - 1
            If Me.lbVisible.SelectedIndex <> -1 Then
                Dim ObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
                ' The Edit button's caption names the selected column. Errors in this handler are
                ' swallowed without logging.
                uiBtnEdit.Text = "Edit column : " + ObjectNamed.Text
                uiBtnEdit.Enabled = True
            Else
                uiBtnEdit.Text = "Edit column : "
                uiBtnEdit.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an available item adds it, exactly like the Add button.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Double-clicking a visible item removes it, exactly like the Remove button.
    ''' </summary>
    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Moves the selected item to the end of the visible list. Rebinding clears the selection, so
    ''' the new last visible item is selected and the available selection is restored at the same
    ''' index, or at the last item if the list got shorter. For example, picking index 4 of 5 leaves
    ''' 4 items, so index 3 is selected. An emptied list gets -1.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            If Me.lbAvail.SelectedIndex <> -1 Then
                Dim SaveIndex As Integer = Me.lbAvail.SelectedIndex
                Dim ObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed = CType(Me.lbAvail.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
                mAvailableFields.Remove(ObjectNamed)
                mVisibleFields.Add(ObjectNamed)
                FillVisibleList()
                FillAvailableList()
                Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
                If SaveIndex < Me.lbAvail.Items.Count Then
                    Me.lbAvail.SelectedIndex = SaveIndex
                Else
                    Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
                End If
                uiBtnSave.Enabled = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Appends the removed item to the available list and selects the last available item. The
    ''' visible selection returns to the same index, or to the last item if the list got shorter.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            If Me.lbVisible.SelectedIndex <> -1 Then
                Dim SaveIndex As Integer = Me.lbVisible.SelectedIndex
                Dim ObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
                mVisibleFields.Remove(ObjectNamed)
                FillVisibleList()
                mAvailableFields.Add(ObjectNamed)
                FillAvailableList()
                Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1

                If SaveIndex < Me.lbVisible.Items.Count Then
                    Me.lbVisible.SelectedIndex = SaveIndex
                Else
                    Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
                End If
                uiBtnSave.Enabled = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:uiBtnRemove_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the item and reinserts it one slot earlier: [A,B,C] with B at 1 becomes [A,C], then
    ''' [B,A,C]. At index 0, Insert(-1) would throw and only be logged, which the button's enabled
    ''' state prevents.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim SaveIndex As Integer = Me.lbVisible.SelectedIndex
            Dim ObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)

            mVisibleFields.Remove(ObjectNamed)
            mVisibleFields.Insert(SaveIndex - 1, ObjectNamed)
            FillVisibleList()
            Me.lbVisible.SelectedIndex = SaveIndex - 1
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub
    ''' <summary>
    ''' The mirror of Move Up: [A,B,C] with B at 1 becomes [A,C], then [A,C,B]. For the last item,
    ''' Insert would get an index past the end and throw into the Catch.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim SaveIndex As Integer = Me.lbVisible.SelectedIndex
            Dim ObjectNamed As Gallanex.Common.Utilities.Objects.ObjectNamed = CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed)
            mVisibleFields.Remove(ObjectNamed)
            mVisibleFields.Insert(SaveIndex + 1, ObjectNamed)
            FillVisibleList()
            Me.lbVisible.SelectedIndex = SaveIndex + 1
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the lists to the grid columns, then closes the form.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SaveSelectedFields()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes without writing the lists. Changes already written by SaveSelectedFields during
    ''' option changes or Edit stay on the grid.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The lists are written to the grid first so the column editor sees the current state.
    ''' Afterwards the lists are rebuilt so edited captions or settings appear.
    ''' </summary>
    Private Sub uiBtnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnEdit.Click
        Try
            SaveSelectedFields()
            If Me.lbVisible.SelectedIndex <> -1 Then
                GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, CType(HostDatabasesType, Gallanex.Common.Classes.ACTData.ACTTableName), EntityName, CType(CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn))

                Me.PopulateListsSQL(False)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try
    End Sub
    Private Sub chkShowContact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Checking a related-entity box also checks Show Table Names, whose own handler saves and
        ' rebuilds before this one does.
        If chkShowContact.Checked = True Then
            chkShowTableNames.Checked = True
        End If

        SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    Private Sub chkShowCompany_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkShowCompany.Checked = True Then
            chkShowTableNames.Checked = True
        End If
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    Private Sub chkShowGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkShowGroup.Checked = True Then
            chkShowTableNames.Checked = True
        End If
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    Private Sub chkShowOpportunity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkShowOpportunity.Checked = True Then
            chkShowTableNames.Checked = True
        End If
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub

    ''' <summary>
    ''' Enables the parent combo to match the box, and defaults it to the first item ("(none)") when
    ''' nothing is selected, so the rebuild has a parent to read.
    ''' </summary>
    Private Sub chkShowParent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkShowParent.Checked = True Then
            chkShowTableNames.Checked = True
        End If
        UiCboDisplayParent.Enabled = chkShowParent.Checked
        If UiCboDisplayParent.Items.Count > 0 And UiCboDisplayParent.SelectedIndex = -1 Then
            UiCboDisplayParent.SelectedIndex = 0
        End If
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub
    ''' <summary>
    ''' The child combo follows the box. Save is enabled even though the lists themselves may not
    ''' have changed.
    ''' </summary>
    Private Sub chkShowChild_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkShowChild.Checked = True Then
            chkShowTableNames.Checked = True
        End If
        UiCboDisplayChildren.Enabled = chkShowChild.Checked
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
        uiBtnSave.Enabled = True
    End Sub
    ''' <summary>
    ''' The rebuild adds the columns of the newly selected parent and applies the parent prefix rule
    ''' to them.
    ''' </summary>
    Private Sub UiCboDisplayParent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiCboDisplayParent.SelectedIndexChanged
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
        uiBtnSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Applies the current lists, rebuilds them, and marks the dialog as changed.
    ''' </summary>
    Private Sub UiCboDisplayChildren_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiCboDisplayChildren.SelectedIndexChanged
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows or hides the options panel.
    ''' </summary>
    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton1.Click
        pnlOptions.Visible = Not pnlOptions.Visible
    End Sub
    ''' <summary>
    ''' Rebuilds because this option changes which own-entity columns are offered and whether hidden
    ''' system columns are filtered.
    ''' </summary>
    Private Sub chkShowSystemFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub

    ''' <summary>
    ''' Rebuilds so every label is regenerated with or without its table prefix.
    ''' </summary>
    Private Sub chkShowTableNames_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveSelectedFields()
        Me.PopulateListsSQL(False)
    End Sub


    ''' <summary>
    ''' The column-sets button only closes the form, without writing the lists.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnColumnSets.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the column editor for the selected visible column like Edit, but without writing the
    ''' lists to the grid first.
    ''' </summary>
    Private Sub UiBtnColumnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnColumnNew.Click
        Try
            If Me.lbVisible.SelectedIndex <> -1 Then
                GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, CType(HostDatabasesType, Gallanex.Common.Classes.ACTData.ACTTableName), EntityName, CType(CType(Me.lbVisible.SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn))

                Me.PopulateListsSQL(False)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try
    End Sub

    Private Sub uiBtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRefresh.Click
        ' Asks first, with No as the default button. On Yes the lists are written to the grid,
        ' then rebuilt with lUpdateCaption set to True so captions are refreshed from the field
        ' descriptors.
        If MessageBox.Show("Refresh updates the column 'captions' from the 'field names' in the database." & vbCr & vbCr & "Do you want to refresh now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            SaveSelectedFields()

            PopulateListsSQL(True)
        End If
    End Sub
End Class
