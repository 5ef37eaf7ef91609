' A WinForms tab control that lists the contacts, companies, groups, opportunities and users
' linked either to the current record of a custom sub-entity binding source or, when no binding
' source is set, to the host application's current opportunity. Setting EntityManager removes
' unwanted pages, applies renamed captions and calls RefreshUI, which binds the Janus grids from
' the record in EntityBindingSource; CurrentItemChanged on that source runs RefreshUI again
' through EntityChanged. In opportunity mode, layout events from the host attach or detach the
' host handlers, and CurrentOpportunityChanged or a switch to the opportunity detail view drives
' RefreshOpp. The select-button click opens the picker for the selected page, writes the picked
' items back to the record or opportunity, and then refreshes. HostFramework and HostApplication
' prefer the live ActApplication instance over the stored fields, and both preference objects are
' built lazily on first read.
Imports Act
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TabControl)), _
System.ComponentModel.Category("Custom"), _
System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
System.ComponentModel.Localizable(True), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("ACT! Table ")> _
Partial Public Class AttachedToList
  Inherits usrAttachedToList
  ''' <summary>
  ''' Kept as a field so that RemoveHandler for CurrentOpportunityChanged gets the very same
  ''' delegate instance that AddHandler used; RefreshOpp takes no parameters, so each AddressOf
  ''' would build a new relaxed-delegate wrapper, and a new wrapper does not match when removing.
  ''' </summary>
  Dim RefreshListDetailsEventHandler As New EventHandler(AddressOf RefreshOpp)
  Private _EntityDescriptor As Framework.CustomEntities.CustomEntityDescriptor
  Private _EntityBindingSource As System.Windows.Forms.BindingSource
  Private _EntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
  Private _EntityList As Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
  Private _EntityIcon As System.Drawing.Icon
  Private _EntityBitMap As System.Drawing.Bitmap
  Private _HostApplication As Act.UI.ActApplication
  Private _HostFramework As Framework.ActFramework
  ''' <summary>
  ''' Both start as Nothing and are created on the first read of PreferencesNetwork and
  ''' PreferencesEntity, then reused for the life of the control.
  ''' </summary>
  Private _PreferencesNetwork As Preferences_Impact = Nothing
  Private _PreferencesEntity As Preferences_View = Nothing
  ''' <summary>
  ''' Selects the branch taken by AddHostAppplicationHandlers and RemoveHostAppplicationHandlers;
  ''' the Facade value skips all wiring of host events.
  ''' </summary>
  Private HostApplicationType As Utilities.GallanexEnumorators.HostApplicationType = Utilities.GallanexEnumorators.HostApplicationType.CustomEntity


  Private _LayoutFileNameandPath_Contacts As String
  Private _LayoutFileNameandPath_Companies As String
  Private _LayoutFileNameandPath_Groups As String
  Private _LayoutFileNameandPath_Opportunities As String
  Private _LayoutFileNameandPath_Users As String
  Private _LayoutFileNameandPath_UsersContacts As String

  ''' <summary>
  ''' Page captions; the EntityManager setter replaces these defaults from network preferences when
  ''' RenameViewsSwitch is TRUE, and RefreshUI and RefreshOpp pad them and append item counts.
  ''' </summary>
  Private _ACTEntityContactText As String = "Contacts"
  Private _ACTEntityGroupText As String = "Groups"
  Private _ACTEntityCompanyText As String = "Companies"
  Private _ACTEntityOpportunityText As String = "Opportunities"

  Private _ACTField As String = String.Empty
  Private _ACTTable As String = String.Empty
  Private _ACTDisplayContacts As Boolean = True
  Private _ACTDisplayCompanies As Boolean = True
  Private _ACTDisplayGroups As Boolean = True
  Private _ACTDisplayOpportunities As Boolean = True
  Private _ACTDisplayUsers As Boolean = True
  Private _ACTDisplayUsersContacts As Boolean = False
  ''' <summary>
  ''' Compared as exact text in RefreshUI and RefreshOpp: this value folds users into the contact
  ''' list and removes the Users page, while any other value splits the attached contacts into
  ''' separate user and contact lists.
  ''' </summary>
  Private _ACTUsersStyle As String = "Display Users With Contacts"
  Private _ACTUsersColumns As String = "UserList"

  Private _ACTShowSelectButton As Boolean = True
  Private _ACTBindable As Boolean = False
  Private _isEnabled As Boolean = True
  Private _isVisible As Boolean = True
  Private _tooltip As String = String.Empty

  Private _ACTisRemovable As Boolean = True
  Private _ACTSecurity As String = String.Empty

  Private AttachedToOpp As Boolean = False
  ''' <summary>
  ''' Filled by RefreshUI and RefreshOpp: AttachedContactAndUserList holds everything attached, and
  ''' the other two hold the split parts, except that AttachedContactList takes the whole list when
  ''' users are shown with contacts.
  ''' </summary>
  Public AttachedUserList As Framework.Contacts.ContactList = Nothing
  Public AttachedContactList As Framework.Contacts.ContactList = Nothing
  Public AttachedContactAndUserList As Framework.Contacts.ContactList = Nothing
  ''' <summary>
  ''' Both flags are only passed through to the contact picker in uiBtnContacts_click.
  ''' </summary>
  Private _OpenPickerEmpty As Boolean = False
  Private _OpenPickerCompanyContacts As Boolean = False


  ''' <summary>
  ''' Returns the running application's framework whenever ActApplication.Instance exists, so the
  ''' stored field is returned only when there is no running instance, such as in the designer.
  ''' </summary>
  Property HostFramework() As Framework.ActFramework
    Get
      If Not Act.UI.ActApplication.Instance Is Nothing Then
        Return Act.UI.ActApplication.Instance.ActFramework
      Else
        Return _HostFramework
      End If
    End Get
    Set(ByVal value As Framework.ActFramework)
      _HostFramework = value
      ' Setting Nothing also unhooks EntityChanged from the binding source, so the control stops
      ' refreshing when a record changes.
      If value Is Nothing And Not _EntityBindingSource Is Nothing Then
        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same rule as HostFramework: the live instance wins and the stored field serves only when no
  ''' instance is running.
  ''' </summary>
  Property HostApplication() As Act.UI.ActApplication
    Get
      If Not Act.UI.ActApplication.Instance Is Nothing Then
        Return Act.UI.ActApplication.Instance
      Else
        Return _HostApplication
      End If
    End Get
    Set(ByVal value As Act.UI.ActApplication)
      _HostApplication = value
    End Set
  End Property
  Property EntityIcon() As System.Drawing.Icon
    Get
      Return _EntityIcon
    End Get
    Set(ByVal value As System.Drawing.Icon)
      _EntityIcon = value
    End Set
  End Property
  Property EntityBitMap() As System.Drawing.Bitmap
    Get
      Return _EntityBitMap
    End Get
    Set(ByVal value As System.Drawing.Bitmap)
      _EntityBitMap = value
    End Set
  End Property

  ReadOnly Property EntityDisplayName() As String
    Get
      ' An empty string when no descriptor has been set.
      If Me.EntityDescriptor Is Nothing Then
        Return String.Empty
      Else
        Return Me.EntityDescriptor.DisplayName
      End If
    End Get

  End Property
  ''' <summary>
  ''' Used as the preference key in PreferencesEntity and in error log text; falls back to the fixed
  ''' name OppAttached whenever no manager is set.
  ''' </summary>
  ReadOnly Property EntityName() As String
    Get
      If Not Me.EntityManager Is Nothing Then
        Return Me.EntityManager.ManagedEntity.Name
      Else
        Return "OppAttached"
      End If


    End Get
  End Property
  ''' <summary>
  ''' The setter runs the one-time setup for a newly assigned manager: it trims the pages to the
  ''' manager's parent entity flags, applies caption preferences and binds the grids. Assigning
  ''' Nothing only clears the field and changes nothing on screen.
  ''' </summary>
  Property EntityManager() As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      Return _EntityManager
    End Get
    Set(ByVal value As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
      _EntityManager = value
      If Not value Is Nothing Then
        Try
          Me.Enabled = True
          ' ParentEntity is read as bit flags: 1 for contacts, 2 for groups, 4 for companies, 8
          ' for opportunities. For ParentEntity = 5, bits 1 and 4 are set, so the Groups and
          ' Opportunities pages are removed while Contacts and Companies stay.
          Dim ShowContactsTab As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And 1) = 1
          Dim ShowCompaniesTab As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And 4) = 4
          Dim ShowGroupsTab As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And 2) = 2
          Dim ShowOpportunitiesTab As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And 8) = 8
          ' Pages are removed from the collection rather than hidden, and this setter never adds
          ' any back, so a later manager with more bits set cannot restore them here.
          If ShowContactsTab = False Then uiTabControlGallanex1.TabPages.Remove(UiTPContacts)
          If ShowCompaniesTab = False Then uiTabControlGallanex1.TabPages.Remove(UiTPCompanies)
          If ShowGroupsTab = False Then uiTabControlGallanex1.TabPages.Remove(UiTPGroups)
          If ShowOpportunitiesTab = False Then uiTabControlGallanex1.TabPages.Remove(UiTPOpportunities)
        Catch ex As Exception
          LogError.Write(ex, "AttachedToList:EntityManager:ShowTabs")
        End Try
        Try
          ' Reading PreferencesNetwork builds it on first use; if that throws, the Catch below
          ' logs the error and the pages keep their designer captions. When the switch is not
          ' TRUE, the default texts are written as they are.
          If Not Me.PreferencesNetwork Is Nothing Then
            If Me.PreferencesNetwork.GetValue("RenameViewsSwitch") = "TRUE" Then
              _ACTEntityContactText = Me.PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
              _ACTEntityCompanyText = Me.PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
              _ACTEntityGroupText = Me.PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
              _ACTEntityOpportunityText = Me.PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")
            End If
            UiTPContacts.Text = _ACTEntityContactText
            UiTPCompanies.Text = _ACTEntityCompanyText
            UiTPGroups.Text = _ACTEntityGroupText
            UiTPOpportunities.Text = _ACTEntityOpportunityText
            UpdateSelectButtonText()
          End If
        Catch ex As Exception
          LogError.Write(ex, "AttachedToList:EntityManager:Preferences")
        End Try
        ' Runs last so that the first binding uses the captions just set; it returns at once when
        ' no binding source or current record exists yet.
        RefreshUI()
      End If
    End Set
  End Property
  <System.ComponentModel.Browsable(True)> _
  Property EntityDescriptor() As Framework.CustomEntities.CustomEntityDescriptor
    Get
      Return _EntityDescriptor
    End Get
    Set(ByVal value As Framework.CustomEntities.CustomEntityDescriptor)
      _EntityDescriptor = value
    End Set
  End Property
  Property EntityList() As Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Get
      Return _EntityList
    End Get
    Set(ByVal value As Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
      _EntityList = value
    End Set
  End Property
  ''' <summary>
  ''' The old source is unhooked before the field is replaced, and the new one gets a Remove
  ''' followed by an Add, so EntityChanged is subscribed exactly once even when the same source is
  ''' assigned twice. In design mode no handlers are touched.
  ''' </summary>
  Property EntityBindingSource() As System.Windows.Forms.BindingSource
    Get
      Return _EntityBindingSource
    End Get
    Set(ByVal value As System.Windows.Forms.BindingSource)
      If Not _EntityBindingSource Is Nothing AndAlso Not Me.DesignMode Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
      _EntityBindingSource = value
      Try
        If Not Me.DesignMode Then
          If Not value Is Nothing Then
            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
          Else
            If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
          End If
        End If
      Catch ex As Exception
        Utilities.LogError.Write(ex, "AttachedToCustomTable:SET:ACTParentBindingManager-EntityName=" & Me.EntityName.ToString)
      End Try
    End Set
  End Property
  ''' <summary>
  ''' Built on first read from the toolkit preference folder, the workgroup path of the supplemental
  ''' file manager and the current database. It dereferences HostFramework, so reading it with no
  ''' framework, as in the constructor when no application is running, throws; addContactList
  ''' swallows that exception.
  ''' </summary>
  Private ReadOnly Property PreferencesNetwork() As Preferences_Impact
    Get
      If _PreferencesNetwork Is Nothing Then
        _PreferencesNetwork = New Preferences_Impact(
         GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
        Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString,
        Me.HostFramework.CurrentDatabase)

      End If
      Return _PreferencesNetwork
    End Get
  End Property

  ReadOnly Property GetContactSelected() As Framework.Contacts.Contact
    Get
      Try
      Catch ex As Exception
        Utilities.LogError.Write(ex, "GridEX_Contacts")
      End Try
    End Get
  End Property
  ''' <summary>
  ''' Default property that turns a grid row into a contact. Only record rows that carry a DataRow
  ''' are resolved: a Guid is looked up through Contacts.GetContactByGuid, an Integer is taken as a
  ''' 1-based position in the application's current contact list (row value 1 gives item 0), and a
  ''' Contact is returned as it is. Any other type, a non-record row or an exception gives Nothing.
  ''' </summary>
  Default ReadOnly Property GetContact(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Framework.Contacts.Contact
    Get
      If cRow Is Nothing Then Return Nothing
      If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        ' Unlike the other early returns, a record row without data is written to the error log.
        LogError.Write(New Exception("GetContact:cRow=Nothing"), "GetContact:cRow=Nothing")
        Return Nothing
      End If

      Try
        If TypeOf cRow.DataRow Is System.Guid Then
          Return Contacts.GetContactByGuid(Me.HostFramework, CType(cRow.DataRow, Guid))
        ElseIf TypeOf cRow.DataRow Is Integer Then
          If (CInt(cRow.DataRow) - 1) > Me.HostApplication.ApplicationState.CurrentContactList.Count Then Return Nothing
          Return Me.HostApplication.ApplicationState.CurrentContactList.Item(CType(cRow.DataRow - 1, System.Int32))
        ElseIf TypeOf cRow.DataRow Is Framework.Contacts.Contact Then
          Return CType(cRow.DataRow, Framework.Contacts.Contact)
        Else
          If Me.HostFramework.IsLoggedOn Then
          Else
            Return Nothing
          End If
        End If
      Catch ex As Exception
        Utilities.LogError.Write(ex, "GetContact")
      End Try
      Return Nothing
    End Get

  End Property

  ''' <summary>
  ''' Per-entity view preferences keyed by EntityName and stored in the folders of
  ''' PreferencesNetwork; shared mode is on only when SharedPreferences is exactly TRUE.
  ''' </summary>
  Private ReadOnly Property PreferencesEntity() As Preferences_View
    Get
      If _PreferencesEntity Is Nothing Then
        _PreferencesEntity = New Preferences_View(PreferencesNetwork.PreferenceFolder,
      PreferencesNetwork.PreferenceFolderShared,
          Me.HostFramework.CurrentDatabase,
      EntityName,
      CBool(IIf(PreferencesNetwork.SharedPreferences = "TRUE", True, False)), _
      String.Empty)
      End If
      Return _PreferencesEntity
    End Get
  End Property
  <System.ComponentModel.Category("ACT!"),
  System.ComponentModel.Browsable(False),
  System.ComponentModel.Description("Set the ACT! field "),
System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))>
  Public Property ACTField() As String
    Get
      Return _ACTField
    End Get
    Set(ByVal value As String)
      _ACTField = value
    End Set
  End Property
  <System.ComponentModel.Category("ACT!"),
 System.ComponentModel.Browsable(True),
System.ComponentModel.Description("The users and/or teams which have privileges to this feild"),
 System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
  Public Property ACTSecurity() As String
    Get
      Return _ACTSecurity
    End Get
    Set(ByVal value As String)
      _ACTSecurity = value
    End Set
  End Property
  <System.ComponentModel.Category("ACT!"),
System.ComponentModel.Browsable(False),
System.ComponentModel.Description("Set the ACT! table")>
  Public Property ACTTable() As String
    Get
      Return _ACTTable
    End Get
    Set(ByVal value As String)
      _ACTTable = value
    End Set
  End Property
  <System.ComponentModel.Browsable(False),
System.ComponentModel.Description("Is this Bindable ")>
  Public Property ACTBindable() As Boolean
    Get
      ' Always reports False, and the setter ignores the assigned value.
      Return False
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property
  <System.ComponentModel.Browsable(False)>
  Public ReadOnly Property [ACTPropertyName]() As Object
    Get
      ' Fixed to the name Text regardless of the control's state.
      Return "Text"
    End Get
  End Property
  <System.ComponentModel.Browsable(False)>
  Public Property [isEnabled]() As Boolean
    Get
      Return _isEnabled
    End Get
    Set(ByVal value As Boolean)
      ' False takes the parent's back color and True forces white; because the setter reads
      ' Me.Parent, setting False needs the control to be parented already.
      _isEnabled = value
      If value = False Then
        Me.BackColor = Me.Parent.BackColor
      Else
        Me.BackColor = Color.White
      End If
      Me.Invalidate()
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public Property [isVisible]() As Boolean
    Get
      Return _isVisible
    End Get
    Set(ByVal value As Boolean)
      ' Only stores the flag and repaints; the control's Visible property is left unchanged.
      _isVisible = value
      Me.Invalidate()
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public Property LayoutFileNameandPath_Contacts As String
    Get
      Return _LayoutFileNameandPath_Contacts
    End Get
    Set(value As String)
      _LayoutFileNameandPath_Contacts = value
    End Set
  End Property
  <System.ComponentModel.Browsable(False)> _
  Public Property LayoutFileNameandPath_Companies As String
    Get
      Return _LayoutFileNameandPath_Companies
    End Get
    Set(value As String)
      _LayoutFileNameandPath_Companies = value
    End Set
  End Property
  <System.ComponentModel.Browsable(False)> _
  Public Property LayoutFileNameandPath_Opportunities As String
    Get
      Return _LayoutFileNameandPath_Opportunities
    End Get
    Set(value As String)
      _LayoutFileNameandPath_Opportunities = value
    End Set
  End Property
  <System.ComponentModel.Browsable(False)> _
  Public Property LayoutFileNameandPath_Groups As String
    Get
      Return _LayoutFileNameandPath_Groups
    End Get
    Set(value As String)
      _LayoutFileNameandPath_Groups = value
    End Set
  End Property
  <System.ComponentModel.Browsable(False)> _
  Public Property LayoutFileNameandPath_Users As String
    Get
      Return _LayoutFileNameandPath_Users
    End Get
    Set(value As String)
      _LayoutFileNameandPath_Users = value
    End Set
  End Property
  <System.ComponentModel.Browsable(False)> _
  Public Property LayoutFileNameandPath_UsersContacts As String
    Get
      Return _LayoutFileNameandPath_UsersContacts
    End Get
    Set(value As String)
      _LayoutFileNameandPath_UsersContacts = value
    End Set
  End Property
  <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.Category("Custom")> _
  Public Property Tooltip() As String
    Get
      Return _tooltip
    End Get
    Set(ByVal value As String)
      _tooltip = value
      Me.Invalidate()
    End Set
  End Property
  <System.ComponentModel.Category("Custom"), _
  System.ComponentModel.Browsable(True), _
  System.ComponentModel.Description("Hide the Contacts Tab ")> _
  Property ACTDisplayContacts() As Boolean
    Get
      Return _ACTDisplayContacts
    End Get
    Set(ByVal value As Boolean)
      ' Shows or hides the page without removing it. When the page is shown and no page is
      ' selected yet, it becomes the selected one, and a failure in that selection is ignored. The
      ' Companies, Groups and Opportunities setters below follow the same rule, while the two user
      ' setters only toggle visibility.
      _ACTDisplayContacts = value
      Me.UiTPContacts.TabVisible = value
      If value = True Then
        If Me.uiTabControlGallanex1.SelectedTab Is Nothing Then
          Try
            Me.uiTabControlGallanex1.SelectedTab = Me.UiTPContacts
          Catch ex As Exception
          End Try
        End If
      End If
    End Set
  End Property
  <System.ComponentModel.Category("Custom"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("Hide the Company Tab")> _
Property ACTDisplayCompanies() As Boolean
    Get
      Return _ACTDisplayCompanies
    End Get
    Set(ByVal value As Boolean)
      _ACTDisplayCompanies = value
      Me.UiTPCompanies.TabVisible = value
      If value = True Then
        If Me.uiTabControlGallanex1.SelectedTab Is Nothing Then
          Try
            Me.uiTabControlGallanex1.SelectedTab = Me.UiTPCompanies
          Catch ex As Exception
          End Try
        End If
      End If
    End Set
  End Property
  <System.ComponentModel.Category("Custom"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("Hide the Group Tab ")> _
Property ACTDisplayGroups() As Boolean
    Get
      Return _ACTDisplayGroups
    End Get
    Set(ByVal value As Boolean)
      _ACTDisplayGroups = value
      Me.UiTPGroups.TabVisible = value
      If value = True Then
        If Me.uiTabControlGallanex1.SelectedTab Is Nothing Then
          Try
            Me.uiTabControlGallanex1.SelectedTab = Me.UiTPGroups
          Catch ex As Exception
          End Try
        End If
      End If
    End Set
  End Property
  <System.ComponentModel.Category("Custom"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("Hide the Users Tab ")> _
Property ACTDisplayUsers() As Boolean
    Get
      Return _ACTDisplayUsers
    End Get
    Set(ByVal value As Boolean)
      _ACTDisplayUsers = value
      Me.UiTPUsers.TabVisible = value
    End Set
  End Property
  <System.ComponentModel.Category("Custom"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("Hide the Users/Contacts Tab ")> _
Property ACTDisplayUsersContacts() As Boolean
    Get
      Return _ACTDisplayUsersContacts
    End Get
    Set(ByVal value As Boolean)
      _ACTDisplayUsersContacts = value
      Me.UiTPUsersContacts.TabVisible = value

    End Set
  End Property
  <System.ComponentModel.Category("Custom"), _
  System.ComponentModel.Browsable(True), _
  System.ComponentModel.Description("Hide the Opportunity Tab ")> _
  Property ACTDisplayOpportunities() As Boolean
    Get
      Return _ACTDisplayOpportunities
    End Get
    Set(ByVal value As Boolean)
      _ACTDisplayOpportunities = value
      Me.UiTPOpportunities.TabVisible = value
      If value = True Then
        If Me.uiTabControlGallanex1.SelectedTab Is Nothing Then
          Try
            Me.uiTabControlGallanex1.SelectedTab = Me.UiTPOpportunities
          Catch ex As Exception
          End Try
        End If
      End If
    End Set
  End Property

  <System.ComponentModel.Category("Custom"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("Show/Hide the [Select] button")> _
Property ACTShowSelectButton() As Boolean
    Get
      Return _ACTShowSelectButton
    End Get
    Set(ByVal value As Boolean)
      _ACTShowSelectButton = value
    End Set
  End Property
  <System.ComponentModel.TypeConverter(GetType(ACTTabModeUsersStyleConverter)), _
  System.ComponentModel.Category("Custom"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("Set the Tab Mode ")> _
  Property ACTUsersStyle() As String
    Get
      ' Read by RefreshUI and RefreshOpp on each refresh; assigning it does not trigger a refresh
      ' by itself.
      Return _ACTUsersStyle
    End Get
    Set(ByVal value As String)
      _ACTUsersStyle = value
    End Set
  End Property
  <System.ComponentModel.TypeConverter(GetType(ACTTabModeUsersListStyleConverter)), _
  System.ComponentModel.Category("Custom"), _
System.ComponentModel.Browsable(True), _
System.ComponentModel.Description("Contact or Users style columns ")> _
  Property ACTUsersColumns() As String
    Get
      Return _ACTUsersColumns
    End Get
    Set(ByVal value As String)
      ' Only picks a starting page: UserList selects the Users page and any other value selects
      ' the Users/Contacts page, and in both cases only when no page is selected yet.
      _ACTUsersColumns = value
      If value = "UserList" Then
        If Me.uiTabControlGallanex1.SelectedTab Is Nothing Then
          Try
            Me.uiTabControlGallanex1.SelectedTab = Me.UiTPUsers
          Catch ex As Exception
          End Try
        End If
      Else
        If Me.uiTabControlGallanex1.SelectedTab Is Nothing Then
          Try
            Me.uiTabControlGallanex1.SelectedTab = Me.UiTPUsersContacts
          Catch ex As Exception
          End Try
        End If
      End If
    End Set
  End Property
  <System.ComponentModel.Category("Custom"),
   System.ComponentModel.DefaultValue(False),
 System.ComponentModel.Browsable(True),
System.ComponentModel.Description("Open the picker form with no contacts selected. ( Contact picker only.)")>
  Public Property OpenPickerEmpty() As Boolean
    Get
      Return _OpenPickerEmpty
    End Get
    Set(ByVal value As Boolean)
      _OpenPickerEmpty = value
    End Set
  End Property
  <System.ComponentModel.Category("Custom"),
     System.ComponentModel.DefaultValue(False),
 System.ComponentModel.Browsable(True),
System.ComponentModel.Description("Open the picker form displaying only contacts attached to the current companies attached.")>
  Public Property OpenPickerCompanyContacts() As Boolean
    Get
      Return _OpenPickerCompanyContacts
    End Get
    Set(ByVal value As Boolean)
      _OpenPickerCompanyContacts = value
    End Set
  End Property
  Sub New()
    ' Takes the host from the running application when there is one, which leaves both references
    ' as Nothing in the designer.
    If Not Act.UI.ActApplication.Instance Is Nothing Then
      Me.HostApplication = Act.UI.ActApplication.Instance
      Me.HostFramework = Act.UI.ActApplication.Instance.ActFramework
    End If
    ' TabIndex 999 and TabStop False keep the control out of keyboard tab navigation.
    Me.TabIndex = 999
    Me.TabStop = False

    ' Runs after the host references are set, because the generic contact view is built from them
    ' and from PreferencesNetwork.
    addContactList()
  End Sub
  ''' <summary>
  ''' Builds the generic contact list view once, docks it to fill pnlContacts and loads it with
  ''' RefreshFirstTime; a second call finds the view already set and does nothing. Any failure, such
  ''' as having no host framework in the designer, leaves the panel empty without logging.
  ''' </summary>
  Private Sub addContactList()
    Try
      If usrViewGenericContact Is Nothing Then
        usrViewGenericContact = New Views.usrViewGeneric(HostApplication, HostFramework, Nothing,
                                                                     Utilities.GallanexEnumorators.EntityViewMode.ListView,
                                                                     Utilities.GallanexEnumorators.EntityTabMode.Groups,
                                                                      Utilities.GallanexEnumorators.ComponentStyle.Form_Form,
                                                                      ACTData.ACTTableName.TBL_CONTACT, "Contact", PreferencesNetwork, False, String.Empty, String.Empty, Nothing, Me.HostApplicationType, False)
        Me.pnlContacts.Controls.Add(usrViewGenericContact)
        usrViewGenericContact.Dock = DockStyle.Fill
        usrViewGenericContact.RefreshFirstTime()
      End If
    Catch ex As Exception
    End Try
  End Sub
  Private Sub TabControlGallanex1_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles uiTabControlGallanex1.SelectedTabChanged
    UpdateSelectButtonText()

  End Sub
  Private Sub UpdateSelectButtonText()
    Try
    Catch ex As Exception
    End Try
  End Sub
  ''' <summary>
  ''' Acts on the selected page in one of two modes. With a binding source, the page's picker edits
  ''' the current sub-entity record: a Nothing result counts as cancel and changes nothing, an empty
  ''' list clears that kind of link, and any other list replaces it, after which EntityChanged
  ''' rebinds the grids. Without a binding source, it edits the host's current opportunity and then
  ''' calls RefreshOpp. On the Users page both modes pass AttachedUserList to Users.GetUsers and
  ''' return without refreshing.
  ''' </summary>
  Private Sub uiBtnContacts_click(ByVal sender As Object, ByVal e As System.EventArgs)

    Try
      If Not Me.EntityBindingSource Is Nothing Then

        Select Case Me.uiTabControlGallanex1.SelectedTab.Name

          Case Me.UiTPContacts.Name

            ' The extended picker form is used only when the ExtendedPickerForm preference is
            ' exactly TRUE; OpenPickerEmpty and OpenPickerCompanyContacts are passed on to shape
            ' the picker's starting list.
            Dim co As Framework.Contacts.ContactList = CustomSubEntity.GetContactsfromPicker(Me.HostApplication, Me.HostFramework, CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityContactText, CBool(IIf(Me.PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False)), _OpenPickerEmpty, _OpenPickerCompanyContacts, Utilities.GallanexEnumorators.ApplicationMode.FormPicker)

            If Not co Is Nothing Then
              If co.Count = 0 Then
                CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).ClearContacts()
              Else
                ' Current is typed Object, so SetContacts, like SetCompanies, SetGroups and
                ' SetOpportunities below, is resolved at run time by late binding rather than
                ' through the CustomSubEntityGallanex cast used for the Clear calls.
                Me.EntityBindingSource.Current.SetContacts(co)
              End If
              Me.EntityChanged(Me.EntityBindingSource, Nothing)


            End If
          Case Me.UiTPCompanies.Name
            Dim newCompanyList As Framework.Companies.CompanyList = CustomSubEntity.GetCompaniesFromPicker(Me.HostFramework, CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityCompanyText)
            If Not newCompanyList Is Nothing Then
              If newCompanyList.Count = 0 Then
                CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).ClearCompanies()
              Else
                Me.EntityBindingSource.Current.SetCompanies(newCompanyList)
              End If
              Me.EntityChanged(Me.EntityBindingSource, Nothing)
            End If
          Case Me.UiTPGroups.Name
            Dim nlg As Framework.Groups.GroupList = CustomSubEntity.GetGroupsFromPicker(Me.HostFramework, CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityGroupText)
            If Not nlg Is Nothing Then
              If nlg.Count = 0 Then
                CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).ClearGroups()
              Else
                Me.EntityBindingSource.Current.SetGroups(nlg)
              End If
              Me.EntityChanged(Me.EntityBindingSource, Nothing)
            End If
          Case Me.UiTPOpportunities.Name
            Dim lco As Framework.Opportunities.OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(Me.HostFramework, CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityOpportunityText)
            If Not lco Is Nothing Then
              If lco.Count = 0 Then
                CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).ClearOpportunities()
              Else
                Me.EntityBindingSource.Current.SetOpportunities(lco)
              End If
              Me.EntityChanged(Me.EntityBindingSource, Nothing)
            End If
          Case Me.UiTPUsers.Name
            Users.GetUsers(Me.HostFramework, Me.AttachedUserList, "Users")

            Return
        End Select
      Else
        Select Case Me.uiTabControlGallanex1.SelectedTab.Name

          Case Me.UiTPContacts.Name
            ' The contacts handed to the picker are sorted by last name, then by first name, both
            ' ascending.
            Dim ActiveCustomFieldDesciptor As Framework.Contacts.ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim activeCustomFieldDesciptorFirst As Framework.Contacts.ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            Dim arrSort() As Act.Shared.Collections.SortCriteria
            arrSort = {New Act.Shared.Collections.SortCriteria(ActiveCustomFieldDesciptor, System.ComponentModel.ListSortDirection.Ascending),
                  New Act.Shared.Collections.SortCriteria(activeCustomFieldDesciptorFirst, System.ComponentModel.ListSortDirection.Ascending)}
            Me.HostApplication.ApplicationState.CurrentOpportunity.Update()
            Dim oformPicker As New Act.UI.Contacts.ContactPickerDialog(Me.HostApplication, Nothing, Me.HostApplication.ApplicationState.CurrentOpportunity.GetContacts(arrSort))
            AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
            oformPicker.ShowDialog()
            RemoveHandler oformPicker.Activated, AddressOf oformPicker_Activated
            ' Links are replaced as a whole: every contact now on the opportunity is detached one
            ' Guid at a time, then each contact in the picker's SelectedContacts is attached. With
            ' A and B attached and B and C picked, A and B are removed and then B and C are added,
            ' leaving B and C.
            For Each clist As Act.Framework.Contacts.Contact In Me.HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)

              Me.HostApplication.ApplicationState.CurrentOpportunity.UpdateContacts(Nothing, New Guid() {clist.ID})
            Next
            For Each cont As Act.Framework.Contacts.Contact In oformPicker.SelectedContacts
              Me.HostApplication.ApplicationState.CurrentOpportunity.UpdateContacts(New Guid() {cont.ID}, Nothing)
            Next
            RefreshOpp()
          Case Me.UiTPCompanies.Name
            ' Companies follow the same replace pattern, with the new set returned by
            ' Opportunities.AddAssociatesCompaniesToOpportunity; groups below do the same through
            ' AddAssociatesGroupsToOpportunity.
            Dim comp As Framework.Companies.CompanyList = Opportunities.AddAssociatesCompaniesToOpportunity(Me.HostApplication, Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity)
            For Each clist As Act.Framework.Companies.Company In Me.HostApplication.ApplicationState.CurrentOpportunity.GetCompanies(Nothing)
              Me.HostApplication.ApplicationState.CurrentOpportunity.UpdateCompanies(Nothing, New Guid() {clist.ID})
            Next
            For Each cont As Act.Framework.Companies.Company In comp
              Me.HostApplication.ApplicationState.CurrentOpportunity.UpdateCompanies(New Guid() {cont.ID}, Nothing)
            Next
            RefreshOpp()
          Case Me.UiTPGroups.Name
            Dim gCol As Act.Framework.Groups.GroupList = Opportunities.AddAssociatesGroupsToOpportunity(Me.HostApplication, Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity)
            For Each clist As Act.Framework.Groups.Group In Me.HostApplication.ApplicationState.CurrentOpportunity.GetGroups(Nothing)
              Me.HostApplication.ApplicationState.CurrentOpportunity.UpdateGroups(Nothing, New Guid() {clist.ID})
            Next
            For Each cont As Act.Framework.Groups.Group In gCol
              Me.HostApplication.ApplicationState.CurrentOpportunity.UpdateGroups(New Guid() {cont.ID}, Nothing)
            Next
            RefreshOpp()
          ' The Opportunities page has no action in opportunity mode.
          Case Me.UiTPOpportunities.Name
          Case Me.UiTPUsers.Name
            Users.GetUsers(Me.HostFramework, Me.AttachedUserList, "Users")
            Return
        End Select
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "txtContact_ButtonClick")

    End Try


  End Sub
  Public Shared Sub oformPicker_Activated(sender As Object, e As EventArgs)
    Try
    Catch ex As Exception
      Throw ex
    End Try
  End Sub
  ''' <summary>
  ''' Handles CurrentItemChanged of the binding source and is also called directly after a picker
  ''' edit, so moving to another record or editing its links rebuilds every grid.
  ''' </summary>
  Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    RefreshUI()
  End Sub
  ''' <summary>
  ''' Rebinds the grids from the binding source's current record: groups, companies, opportunities
  ''' and contacts come from that record, while the Users grid shows every user of the framework. It
  ''' returns quietly when there is no binding source or current record, and an exception is logged
  ''' and ends the refresh partway, leaving any grids already bound in place.
  ''' </summary>
  Private Sub RefreshUI()
    Try

      Dim GroupList As Act.Framework.Groups.GroupList = Nothing
      Dim CompList As Framework.Companies.CompanyList = Nothing
      Dim UserList As Framework.Users.User()
      Dim OppList As Framework.Opportunities.OpportunityList = Nothing
      If Me.EntityBindingSource Is Nothing Then Return
      If Me.EntityBindingSource.Current Is Nothing Then Return
      GroupList = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Nothing)

      CompList = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Nothing)

      ' This is the framework's full user list, not only the users attached to the record.
      UserList = Me.HostFramework.Users.Users


      OppList = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(Nothing)
      Me.AttachedContactAndUserList = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing)

      ' In this style the Users page is removed and the whole attached list stands as the contact
      ' list; otherwise the attached list is split into users and plain contacts. In the split
      ' style a Nothing attached list leaves both split lists with their previous values.
      If _ACTUsersStyle = "Display Users With Contacts" Then
        uiTabControlGallanex1.TabPages.Remove(UiTPUsers)
        Me.AttachedContactList = Me.AttachedContactAndUserList

      Else
        If Not Me.AttachedContactAndUserList Is Nothing Then
          Me.AttachedUserList = Users.GetUserListRemoveContacts(Me.HostApplication, Me.HostFramework, Me.AttachedContactAndUserList)
          Me.AttachedContactList = Contacts.GetContactListRemoveUsers(Me.HostFramework, Me.AttachedContactAndUserList)
        End If
      End If
      ' Every field descriptor of the matching entity type is added to each list before the
      ' SetDataBinding calls below, so the lists are complete when the grids bind to them.
      If Not Me.AttachedContactList Is Nothing Then
        For Each fd As Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors
          Me.AttachedContactList.FieldDescriptors.Add(fd)
        Next

      End If
      If Not Me.AttachedUserList Is Nothing Then
        For Each fd As Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors
          Me.AttachedUserList.FieldDescriptors.Add(fd)
        Next

      End If
      If Not CompList Is Nothing Then
        For Each fd As Framework.Companies.CompanyFieldDescriptor In Me.HostFramework.Companies.GetCompanyFieldDescriptors


          CompList.FieldDescriptors.Add(fd)
        Next
      End If


      If Not GroupList Is Nothing Then
        For Each fd As Framework.Groups.GroupFieldDescriptor In Me.HostFramework.Groups.GetGroupFieldDescriptors

          GroupList.FieldDescriptors.Add(fd)

        Next
      End If
      If Not OppList Is Nothing Then
        For Each fd As Framework.MutableEntities.MutableEntityFieldDescriptor In Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors

          OppList.FieldDescriptors.Add(fd)

        Next
      End If
      ' GridEX_UsersContacts gets AttachedUserList, the users split out of the attached contacts,
      ' while GridEX_Users gets the full user list.
      GridEX_Companies.SetDataBinding(CompList, String.Empty)
      GridEX_Groups.SetDataBinding(GroupList, String.Empty)
      GridEX_opps.SetDataBinding(OppList, String.Empty)
      GridEX_Users.SetDataBinding(UserList, String.Empty)
      GridEX_UsersContacts.SetDataBinding(Me.AttachedUserList, String.Empty)
      ' RetrieveStructure runs only for a grid that has no root table yet, so a table layout
      ' already in place is kept across refreshes.
      If Me.GridEX_Companies.RootTable Is Nothing Then Me.GridEX_Companies.RetrieveStructure()
      If Me.GridEX_Groups.RootTable Is Nothing Then Me.GridEX_Groups.RetrieveStructure()
      If Me.GridEX_Users.RootTable Is Nothing Then Me.GridEX_Users.RetrieveStructure()
      If Me.GridEX_UsersContacts.RootTable Is Nothing Then Me.GridEX_UsersContacts.RetrieveStructure()
      If Me.GridEX_opps.RootTable Is Nothing Then Me.GridEX_opps.RetrieveStructure()
      ' A missing or empty list gives the name padded to 20 characters; with items, the name is
      ' padded to 13 and the count follows in brackets, padded to two places. For Contacts with 3
      ' items the caption is Contacts, five spaces, then [ 3  ] and three spaces, 22 characters in
      ' all; a count of 120 is not trimmed and makes it 23.
      UiTPContacts.Text = _ACTEntityContactText.PadRight(20)
      If Not Me.AttachedContactList Is Nothing Then
        If Me.AttachedContactList.Count <> 0 Then
          UiTPContacts.Text = _ACTEntityContactText.PadRight(13) & "[ " & Me.AttachedContactList.Count.ToString("d").PadRight(2, " "c) & " ]   "
        End If
      End If


      UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(20)
      If Not CompList Is Nothing Then
        If CompList.Count <> 0 Then
          UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(13) & "[ " & CompList.Count.ToString("d").PadRight(2, " "c) & " ]   "
        End If
      End If

      UiTPGroups.Text = _ACTEntityGroupText.PadRight(20)
      If Not GroupList Is Nothing Then
        If GroupList.Count <> 0 Then
          UiTPGroups.Text = _ACTEntityGroupText.PadRight(13) & "[ " & GroupList.Count.ToString("d").PadRight(2, " "c) & " ]   "
        End If
      End If

      UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(20)
      If Not OppList Is Nothing Then
        If OppList.Count <> 0 Then
          UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(13) & "[ " & OppList.Count.ToString("d").PadRight(2, " "c) & " ]   "
        End If
      End If

      ' The Users caption uses fixed text rather than a renamed label, and it counts
      ' AttachedUserList, not the all-users list bound to GridEX_Users.
      UiTPUsers.Text = "Users                 "
      If Not Me.AttachedUserList Is Nothing Then
        If Me.AttachedUserList.Count <> 0 Then
          UiTPUsers.Text = "Users        [ " & Me.AttachedUserList.Count.ToString("d").PadRight(2, " "c) & " ]   "
        End If
      End If

      ' EmptyRows is switched on only when the list holds at least one item, and off when the list
      ' is Nothing or empty; the same rule applies to each grid below.
      If CompList Is Nothing Then
        Me.GridEX_Companies.EmptyRows = False
      Else
        Me.GridEX_Companies.EmptyRows = (CompList.Count > 0)
      End If

      If GroupList Is Nothing Then
        Me.GridEX_Groups.EmptyRows = False
      Else
        Me.GridEX_Groups.EmptyRows = (GroupList.Count > 0)
      End If

      If OppList Is Nothing Then
        Me.GridEX_opps.EmptyRows = False
      Else
        Me.GridEX_opps.EmptyRows = (OppList.Count > 0)
      End If
      If UserList Is Nothing Then
        Me.GridEX_Users.EmptyRows = False
      Else
        Me.GridEX_Users.EmptyRows = (UserList.Length > 0)
      End If


      If Me.AttachedUserList Is Nothing Then
        Me.GridEX_UsersContacts.EmptyRows = False
      Else
        Me.GridEX_UsersContacts.EmptyRows = (Me.AttachedUserList.Count > 0)
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "AttachedToList:RefreshUI")
      Return
    End Try

  End Sub
  ''' <summary>
  ''' Counterpart of RefreshUI for opportunity mode: it reads contacts, groups and companies from
  ''' the host's current opportunity and rebinds the Companies, Groups and Users/Contacts grids. It
  ''' returns without change when the control has no parent or no opportunity is current. The
  ''' Opportunities and Users grids are not rebound here, and the Opportunities caption is left as
  ''' it is.
  ''' </summary>
  Private Sub RefreshOpp()
    Try
      If Me.Parent Is Nothing Then Return

      Dim ContactList As Framework.Contacts.ContactList
      Dim GroupListDetails As Act.Framework.Groups.GroupList
      Dim CompListDetails As Framework.Companies.CompanyList
      If HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then Return
      ContactList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
      GroupListDetails = HostApplication.ApplicationState.CurrentOpportunity.GetGroups(Nothing)
      CompListDetails = HostApplication.ApplicationState.CurrentOpportunity.GetCompanies(Nothing)

      Me.AttachedContactAndUserList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
      ' Same users-style split as in RefreshUI, applied to the opportunity's contacts.
      If _ACTUsersStyle = "Display Users With Contacts" Then
        uiTabControlGallanex1.TabPages.Remove(UiTPUsers)
        Me.AttachedContactList = Me.AttachedContactAndUserList

      Else
        If Not Me.AttachedContactAndUserList Is Nothing Then

          Me.AttachedUserList = Users.GetUserListRemoveContacts(Me.HostApplication, Me.HostFramework, Me.AttachedContactAndUserList)
          Me.AttachedContactList = Contacts.GetContactListRemoveUsers(Me.HostFramework, Me.AttachedContactAndUserList)
        End If
      End If
      If Not Me.AttachedContactList Is Nothing Then
        For Each fd As Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors

          Me.AttachedContactList.FieldDescriptors.Add(fd)

        Next
      End If
      If Not Me.AttachedUserList Is Nothing Then
        For Each fd As Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors

          Me.AttachedUserList.FieldDescriptors.Add(fd)

        Next
      End If
      If Not CompListDetails Is Nothing Then

        For Each fd As Framework.Companies.CompanyFieldDescriptor In Me.HostFramework.Companies.GetCompanyFieldDescriptors

          CompListDetails.FieldDescriptors.Add(fd)

        Next
      End If

      If Not GroupListDetails Is Nothing Then
        For Each fd As Framework.Groups.GroupFieldDescriptor In Me.HostFramework.Groups.GetGroupFieldDescriptors

          GroupListDetails.FieldDescriptors.Add(fd)

        Next
      End If

      GridEX_Companies.SetDataBinding(CompListDetails, String.Empty)
      GridEX_Groups.SetDataBinding(GroupListDetails, String.Empty)

      GridEX_UsersContacts.SetDataBinding(Me.AttachedUserList, String.Empty)

      If Me.GridEX_Companies.RootTable Is Nothing Then Me.GridEX_Companies.RetrieveStructure()
      If Me.GridEX_Groups.RootTable Is Nothing Then Me.GridEX_Groups.RetrieveStructure()
      If Me.GridEX_Users.RootTable Is Nothing Then Me.GridEX_Users.RetrieveStructure()
      If Me.GridEX_UsersContacts.RootTable Is Nothing Then Me.GridEX_UsersContacts.RetrieveStructure()
      If Me.GridEX_opps.RootTable Is Nothing Then Me.GridEX_opps.RetrieveStructure()

      ' Caption errors are ignored here so that they do not reach the outer Catch, which would
      ' also unhook the host handlers.
      Try
        UiTPContacts.Text = _ACTEntityContactText.PadRight(20)
        If Not Me.AttachedContactList Is Nothing Then
          If Me.AttachedContactList.Count <> 0 Then
            UiTPContacts.Text = _ACTEntityContactText.PadRight(13) & "[ " & Me.AttachedContactList.Count.ToString("d").PadRight(2, " "c) & " ]   "
          End If
        End If


        UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(20)
        If Not CompListDetails Is Nothing Then
          If CompListDetails.Count <> 0 Then
            UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(13) & "[ " & CompListDetails.Count.ToString("d").PadRight(2, " "c) & " ]   "
          End If
        End If

        UiTPGroups.Text = _ACTEntityGroupText.PadRight(20)
        If Not GroupListDetails Is Nothing Then
          If GroupListDetails.Count <> 0 Then
            UiTPGroups.Text = _ACTEntityGroupText.PadRight(13) & "[ " & GroupListDetails.Count.ToString("d").PadRight(2, " "c) & " ]   "
          End If
        End If
        UiTPUsers.Text = "Users                 "

        If Not Me.AttachedUserList Is Nothing Then
          If Me.AttachedUserList.Count <> 0 Then
            UiTPUsers.Text = "Users        [ " & Me.AttachedUserList.Count.ToString("d").PadRight(2, " "c) & " ]   "
          End If
        End If
      Catch ex As Exception
      End Try

    Catch ex As Exception
      ' A failed refresh unhooks the host handlers, so opportunity and view changes stop calling
      ' RefreshOpp until a later layout event attaches them again.
      RemoveHostAppplicationHandlers()
      Utilities.LogError.Write(ex, "AttachedToList:RefreshOpp")

    End Try


  End Sub
  Private _runDesignerWizard As Boolean = False
  Property RunDesignerWizard() As Boolean
    Get
      Return _runDesignerWizard
    End Get
    Set(ByVal value As Boolean)
      _runDesignerWizard = value
    End Set
  End Property
  ''' <summary>
  ''' Does anything only in design mode; RunDesignerWizard reads True while LoadPreferences runs and
  ''' False again afterwards.
  ''' </summary>
  Public Sub RunWizard()
    Try
      If Me.DesignMode Then
        Me.RunDesignerWizard = True
        LoadPreferences()
        Me.RunDesignerWizard = False
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "RunWizard:LoadPreferences")

    End Try
  End Sub
  Friend Function LoadPreferences() As Boolean
    Try
      Return True
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CompanyTextBox:LoadPreferences")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Builds grid columns for contacts: a hidden CONTACTID column first through GridExColumnCreate,
  ''' then one column per contact field through GridExColumnCreateV4, keyed by the field name.
  ''' Errors are rethrown to the caller.
  ''' </summary>
  Private Sub ContactsAddColumnsFromFieldDescriptorsV4(ByVal HostFramework As Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX,
                                                   ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean, ByVal lUpdateCaption As Boolean)

    Try

      GridExColumnCreate(GridEx, Framework.Database.FieldDataType.Character, "CONTACT", "CONTACTID", "CONTACTID", "CONTACTID", False)
      For Each fd As Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
        GridExColumnCreateV4(GridEx, fd.ACTFieldType, "TBL_CONTACT", fd.Name, fd.DisplayName, lVisible, lUpdateCaption)
      Next
    Catch ex As Exception
      Throw
    End Try


  End Sub
  ''' <summary>
  ''' Same pattern for companies, with a hidden COMPANYID column and TBL_COMPANY fields.
  ''' </summary>
  Private Sub CompaniesAddColumnsFromFieldDescriptorsV4(ByVal HostFramework As Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, _
                                     ByVal lUpdateCaption As Boolean)

    Try

      GridExColumnCreate(GridEx, Framework.Database.FieldDataType.Character, "COMPANY", "COMPANYID", "COMPANYID", "COMPANYID", False)
      For Each fd As Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
        GridExColumnCreateV4(GridEx, fd.ACTFieldType, "TBL_COMPANY", fd.Name, fd.DisplayName, lVisible, lUpdateCaption)
      Next


    Catch ex As Exception
      Throw
    End Try
  End Sub
  ''' <summary>
  ''' Groups use GridExColumnCreate from GridExFunctions for every column rather than the V4 variant
  ''' in this class.
  ''' </summary>
  Private Sub GroupsAddColumnsFromFieldDescriptorsV4(ByVal HostFramework As Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, _
                                         ByVal lUpdateCaption As Boolean)

    Try

      GridExColumnCreate(GridEx, Framework.Database.FieldDataType.Character, "GROUP", "GROUPID", "GROUPID", "GROUPID", False)
      For Each fd As Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
        GridExColumnCreate(GridEx, fd.ACTFieldType, "TBL_GROUP", fd.Name, fd.DisplayName, lVisible, lUpdateCaption)

      Next

    Catch ex As Exception
      Throw
    End Try
  End Sub
  ''' <summary>
  ''' Opportunity columns are keyed by each descriptor's ColumnName rather than Name, after a hidden
  ''' OPPORTUNITYID column.
  ''' </summary>
  Private Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, _
                                         ByVal lUpdateCaption As Boolean)

    Try

      GridExColumnCreate(GridEx, Framework.Database.FieldDataType.Character, "OPPORTUNITY", "OPPORTUNITYID", "OPPORTUNITYID", "OPPORTUNITYID", False)
      For Each fd As Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors

        GridExColumnCreate(GridEx, fd.ACTFieldType, "TBL_OPPORTUNITY", fd.ColumnName, fd.DisplayName, lVisible, lUpdateCaption)

      Next


    Catch ex As Exception
      Throw
    End Try
  End Sub
  ''' <summary>
  ''' Finds or creates the column keyed by DataMember and applies settings for its field type.
  ''' Creating the root table marks a fresh layout, and only a fresh layout gets the Blob image size
  ''' and the default Sum totals. On an existing column the caption changes only when UpdateCaption
  ''' is True, and visibility can be turned on but never off. Returns the column, or Nothing after
  ''' logging an error.
  ''' </summary>
  Private Function GridExColumnCreateV4(ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal ACTFieldType As Framework.Database.FieldDataType,
                                        ByVal Entityname As String, ByVal DataMember As String, ByVal Caption As String, ByVal isVisible As Boolean, ByVal UpdateCaption As Boolean) As Janus.Windows.GridEX.GridEXColumn

    Try


      Dim lNewRoot As Boolean = False
      If GridEx.RootTable Is Nothing Then
        GridEx.RootTable = New Janus.Windows.GridEX.GridEXTable
        lNewRoot = True
      End If
      Dim gc As Janus.Windows.GridEX.GridEXColumn
      ' Lookup is by key, and a new column uses DataMember as its key, so a second call for the
      ' same field updates the existing column instead of adding a duplicate.
      gc = GridEx.RootTable.Columns.Item(DataMember)
      If gc Is Nothing Then

        gc = New Janus.Windows.GridEX.GridEXColumn
        GridEx.RootTable.Columns.Insert(GridEx.RootTable.Columns.Count, gc)
        gc.Caption = Caption
        gc.Key = DataMember
        gc.DataMember = DataMember
        gc.ShowInFieldChooser = True
        gc.Visible = isVisible
        gc.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
        ' Widths apply only to new columns, so a width kept by an existing layout survives:
        ' timestamp and date-time 75, time 100, date, user list, currency and decimal 60, flag and
        ' yes/no 65, anything else 150.
        Select Case ACTFieldType

          Case Framework.Database.FieldDataType.Timestamp, Framework.Database.FieldDataType.DateTime
            gc.Width = 75

          Case Framework.Database.FieldDataType.Time
            gc.Width = 100
          Case Framework.Database.FieldDataType.Date
            gc.Width = 60
          Case Framework.Database.FieldDataType.UserListString

            gc.Width = 60
          Case Framework.Database.FieldDataType.Currency, Framework.Database.FieldDataType.Decimal

            gc.Width = 60
          Case Framework.Database.FieldDataType.Flag
            gc.Width = 65

          Case Framework.Database.FieldDataType.YesOrNoChar
            gc.Width = 65
            gc.CheckBoxFalseValue = CType(0, Int16)
            gc.CheckBoxTrueValue = CType(1, Int16)
          Case Else
            gc.Width = 150

        End Select
        If lNewRoot = True Then
          If ACTFieldType = Framework.Database.FieldDataType.Blob Then
            gc.BoundImageSize = New Size(100, 70)
          End If
        End If

      Else
        If UpdateCaption = True Then

          gc.Caption = Caption

        End If

        gc.ShowInFieldChooser = True
        If isVisible = True Then
          gc.Visible = isVisible
        End If

      End If
      ' The column is set to NotBound while its type, editor and format change, then set back to
      ' Bound at the end, for new and existing columns alike.
      gc.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.NotBound
      Select Case ACTFieldType
        Case Framework.Database.FieldDataType.Character, Framework.Database.FieldDataType.Text, Framework.Database.FieldDataType.LongText,
             Framework.Database.FieldDataType.File, Framework.Database.FieldDataType.createdbyuserid
          gc.DataTypeCode = TypeCode.String
          gc.EditType = Janus.Windows.GridEX.EditType.TextBox

        Case Framework.Database.FieldDataType.FileLinks

          gc.EditType = Janus.Windows.GridEX.EditType.TextBox
          gc.AllowSort = False
          gc.HasValueList = False
          gc.DataTypeCode = TypeCode.String
        Case Framework.Database.FieldDataType.Identity, Framework.Database.FieldDataType.Memo
          gc.ColumnType = Janus.Windows.GridEX.ColumnType.Memo
          gc.DataTypeCode = TypeCode.String

        Case Framework.Database.FieldDataType.Timestamp, Framework.Database.FieldDataType.DateTime
          gc.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
          gc.DataTypeCode = TypeCode.DateTime
          ' Format strings are set only when empty, so a format already on the column is kept.
          If gc.FormatString.ToString = String.Empty Then gc.FormatString = "d"
        Case Framework.Database.FieldDataType.Time
          gc.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
          gc.DataTypeCode = TypeCode.DateTime
          If gc.FormatString.ToString = String.Empty Then gc.FormatString = "G"
        Case Framework.Database.FieldDataType.Date
          gc.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
          gc.DataTypeCode = TypeCode.DateTime
          If gc.FormatString.ToString = String.Empty Then gc.FormatString = "t"
        ' For a new Currency column on a fresh root: right-aligned, format c for cells and totals,
        ' Sum aggregate, Decimal type. On an existing column that already has a format and is not
        ' on a fresh root, only the editor and data type change.
        Case Framework.Database.FieldDataType.Currency
          gc.EditType = Janus.Windows.GridEX.EditType.TextBox
          If gc.FormatString.ToString = String.Empty Then
            gc.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            gc.FormatString = "c"
            gc.TotalFormatString = "c"
          End If
          If lNewRoot = True Then
            If gc.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then
              gc.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            End If
          End If
          gc.DataTypeCode = TypeCode.Decimal
        Case Framework.Database.FieldDataType.Decimal
          gc.EditType = Janus.Windows.GridEX.EditType.TextBox
          If gc.FormatString.ToString = String.Empty Then
            gc.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            gc.FormatString = "G"
            gc.TotalFormatString = "G"
          End If
          If lNewRoot = True Then
            If gc.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then
              gc.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            End If
          End If
          gc.DataTypeCode = TypeCode.Decimal
        Case Framework.Database.FieldDataType.Integer
          gc.EditType = Janus.Windows.GridEX.EditType.TextBox
          gc.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
          If lNewRoot = True Then
            If gc.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then
              gc.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            End If
          End If
          gc.DataTypeCode = TypeCode.Int32
        Case Framework.Database.FieldDataType.Flag
          gc.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
          gc.EditType = Janus.Windows.GridEX.EditType.CheckBox
          gc.DataTypeCode = TypeCode.Boolean
        Case Framework.Database.FieldDataType.YesOrNoChar
          gc.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
          gc.EditType = Janus.Windows.GridEX.EditType.CheckBox
          gc.CheckBoxFalseValue = CType(0, Int16)
          gc.CheckBoxTrueValue = CType(1, Int16)
          gc.DataTypeCode = TypeCode.Byte
        ' UserListString keeps the defaults from above; Blob becomes an image column that cannot
        ' be sorted.
        Case Act.Framework.Database.FieldDataType.UserListString
        Case Act.Framework.Database.FieldDataType.Blob

          gc.ColumnType = Janus.Windows.GridEX.ColumnType.Image

          gc.AllowSort = False
      End Select


      gc.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound

      Return gc

    Catch ex As Exception
      Utilities.LogError.Write(ex, "ACTData:GridExColumnCreate")
    End Try
    Return Nothing

  End Function
  ''' <summary>
  ''' Public way to detach the host handlers; failures are logged rather than thrown.
  ''' </summary>
  Public Sub RemoveAllHandlers()
    Try
      RemoveHostAppplicationHandlers()
    Catch ex As Exception
      Utilities.LogError.Write(ex, "RemoveAllHandlers")

    End Try
  End Sub
  ''' <summary>
  ''' Detaches the host handlers for the CustomEntity type, while Facade hosts return at once. Both
  ''' logoff events share HostApplicationBeforeLogoff, and CurrentOpportunityChanged is removed
  ''' through the stored delegate so the removal matches the subscription.
  ''' </summary>
  Private Sub RemoveHostAppplicationHandlers()
    Try
      Select Case HostApplicationType
        Case Utilities.GallanexEnumorators.HostApplicationType.Facade
          Return
        Case Utilities.GallanexEnumorators.HostApplicationType.CustomEntity

          RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
          RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff

          RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
          RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplicationCurrentViewChanged
          RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
      End Select
    Catch ex As Exception
      Utilities.LogError.Write(ex, "")
    End Try
  End Sub
  ''' <summary>
  ''' Calls RemoveHostAppplicationHandlers first so the host events it detaches are never subscribed
  ''' twice, then attaches the logoff, closing, view, layout and opportunity handlers.
  ''' </summary>
  Private Sub AddHostAppplicationHandlers()
    Try
      Select Case HostApplicationType
        Case Utilities.GallanexEnumorators.HostApplicationType.Facade
          Return
        Case Utilities.GallanexEnumorators.HostApplicationType.CustomEntity
          Me.RemoveHostAppplicationHandlers()
          AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
          AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff

          AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
          AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplicationCurrentViewChanged
          AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
          AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
          AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
          AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
          AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
      End Select

    Catch ex As Exception
      Utilities.LogError.Write(ex, "AddHostAppplicationHandlers")
    End Try
  End Sub

  Private Sub MyBase_ParentChanged() Handles MyBase.ParentChanged
    Try

    Catch ex As Exception
      Utilities.LogError.Write(ex, "MyBase_ParentChanged")

    End Try

  End Sub
  ''' <summary>
  ''' All four layout events use one rule: an opportunity detail layout wires the host handlers, and
  ''' any other layout hides the control and unwires them. Applying it at each stage, changing,
  ''' changed, loading and loaded, means whichever event arrives first sets the state.
  ''' </summary>
  Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
    Try
      If layoutFileInfo.layoutType = Act.UI.LayoutDesigner.LayoutType.OpportunityDetail Then
        Me.AddHostAppplicationHandlers()
      Else
        Me.Visible = False
        Me.RemoveHostAppplicationHandlers()
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "ACTAppState_LayoutChanging")
    End Try
  End Sub
  Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
    Try
      If layoutFileInfo.layoutType = Act.UI.LayoutDesigner.LayoutType.OpportunityDetail Then
        Me.AddHostAppplicationHandlers()
      Else
        Me.Visible = False
        Me.RemoveHostAppplicationHandlers()
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "ACTAppState_LayoutLoaded")
    End Try
  End Sub
  Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
    Try
      If layoutFileInfo.layoutType = Act.UI.LayoutDesigner.LayoutType.OpportunityDetail Then
        Me.AddHostAppplicationHandlers()
      Else
        Me.Visible = False
        Me.RemoveHostAppplicationHandlers()
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "ACTAppState_LayoutLoading")
    End Try
  End Sub
  Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
    Try
      If layoutFileInfo.layoutType = Act.UI.LayoutDesigner.LayoutType.OpportunityDetail Then
        Me.AddHostAppplicationHandlers()
      Else
        Me.Visible = False
        Me.RemoveHostAppplicationHandlers()
      End If


    Catch ex As Exception
      Utilities.LogError.Write(ex, "ACTAppState_LayoutChanged")
    End Try
  End Sub

  Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
    Catch ex As Exception
      Utilities.LogError.Write(ex, "usrGridExControl:HostApplicationBeforeLogoff:Sender")
    End Try

  End Sub
  Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
    Try

    Catch ex As Exception
      Utilities.LogError.Write(ex, "usrGridExControl:HostApplicationUIClosing ")
    End Try
  End Sub
  ''' <summary>
  ''' Refreshes only when the host switches to the opportunity detail view and the control has a
  ''' parent; other views are ignored.
  ''' </summary>
  Private Sub HostApplicationCurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
    Try
      Select Case Me.HostApplication.CurrentViewName
        Case "Act.UI.IOpportunityDetailView"
          If Me.Parent Is Nothing Then Return

          Me.RefreshOpp()
        Case Else
      End Select

    Catch ex As Exception
      Utilities.LogError.Write(ex, "usrViewGeneric_VisibleChanged")
    End Try


  End Sub

End Class
End Namespace
