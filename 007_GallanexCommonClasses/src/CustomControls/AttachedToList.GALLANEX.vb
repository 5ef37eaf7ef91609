' A composite control that shows, on tabbed GridEX grids, the contacts, companies, groups,
' opportunities and users attached to the current item of a bound custom sub-entity. Setting
' EntityManager drives setup: tabs whose parent type is not in ParentEntity are removed, tab
' captions come from network preferences, saved grid layouts are loaded, and RefreshUI binds the
' grids. Setting EntityBindingSource hooks CurrentItemChanged to EntityChanged, so every change of
' the current item rebinds the grids. The select button opens the picker for the active tab,
' writes the result to the current item and refreshes. Context-menu commands act on the active
' tab's grid, and layouts are saved on Validating and after appearance or column changes.
#Region ""

Imports System.Windows.Forms
Imports System.ComponentModel
Imports Act.Shared
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.CustomEntities
Imports System.Collections.Generic
Imports System.Drawing
Imports DevComponents.DotNetBar
Imports System.IO

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data


Namespace CustomControls

    ''' <summary>
    ''' Designer attributes for the control. The class holds no data of its own beyond the fields
    ''' below; everything it shows is read from EntityBindingSource.Current and HostFramework on
    ''' each refresh.
    ''' </summary>
    <Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
    <Category("Custom")> _
    <ToolboxBitmap(GetType(Windows.Forms.DataGridView))> _
    <Description("ACT! Table ")> _
    <Browsable(True)> _
    <Localizable(True)> _
    Public Class AttachedToList
        Inherits usrAttachedToList

        ''' <summary>
        ''' Read only by EntityDisplayName, which dereferences it without a null check.
        ''' </summary>
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' Supplies ManagedEntity, which gives EntityName, the ParentEntity flags used to prune
        ''' tabs, and the manager passed to the sub-entity lookup when an e-mail link is clicked.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostApplication As ActApplication
        Private _HostFramework As ActFramework
        ''' <summary>
        ''' Created lazily by the PreferencesNetwork getter and then reused for the life of the
        ''' control.
        ''' </summary>
        Private _PreferencesNetwork As Preferences_Impact = Nothing
        ''' <summary>
        ''' Created lazily by the PreferencesEntity getter. Because it is cached, the EntityName it
        ''' is built with is the one in effect at first access.
        ''' </summary>
        Private _PreferencesEntity As Preferences_View = Nothing

        ''' <summary>
        ''' Per-grid layout file paths. LoadLayouFiles always sets them to the shared preference
        ''' folder + EntityName + ".&lt;Tab&gt;.AttachedList"; Savelayouts fills in only those still
        ''' Nothing, using the same pattern.
        ''' </summary>
        Private _LayoutFileNameandPath_Contacts As String
        Private _LayoutFileNameandPath_Companies As String
        Private _LayoutFileNameandPath_Groups As String
        Private _LayoutFileNameandPath_Opportunities As String
        Private _LayoutFileNameandPath_Users As String
        Private _LayoutFileNameandPath_UsersContacts As String
        ''' <summary>
        ''' Default tab captions. When EntityManager is set, preference values replace them; they
        ''' are then used for the tab texts, for the count captions in RefreshUI and for the select
        ''' button text.
        ''' </summary>
        Private _ACTEntityContactText As String = "Contacts"
        Private _ACTEntityGroupText As String = "Groups"
        Private _ACTEntityCompanyText As String = "Companies"
        Private _ACTEntityOpportunityText As String = "Opportunities"
        Private _ACTField As String = String.Empty
        Private _ACTTable As String = String.Empty
        ''' <summary>
        ''' Backing fields for the ACTDisplay* properties. The setters also toggle TabVisible on the
        ''' matching page, so the field and the page can only agree if they are set through those
        ''' properties.
        ''' </summary>
        Private _ACTDisplayContacts As Boolean = True
        Private _ACTDisplayCompanies As Boolean = True
        Private _ACTDisplayGroups As Boolean = True
        Private _ACTDisplayOpportunities As Boolean = False
        Private _ACTDisplayUsers As Boolean = True
        ''' <summary>
        ''' Compared by exact text in RefreshUI: "Display Users With Contacts" removes the Users tab
        ''' and shows users and contacts together; any other value splits users from contacts.
        ''' </summary>
        Private _ACTUsersStyle As String = "Display Users With Contacts"
        ''' <summary>
        ''' Compared by exact text: "UserList" shows the Users page, and any other value shows the
        ''' UsersContacts page instead.
        ''' </summary>
        Private _ACTUsersColumns As String = "UserList"
        Private _ACTShowSelectButton As Boolean = True
        Private _ACTBindable As Boolean = False
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Filled by RefreshUI only when ACTUsersStyle is not "Display Users With Contacts". Read
        ''' by both LoadingRow handlers to mark attached users, bound to GridEX_UsersContacts and
        ''' passed to Users.GetUsers by the select button.
        ''' </summary>
        Public AttachedUserList As Act.Framework.Contacts.ContactList = Nothing
        ''' <summary>
        ''' The list bound to GridEX_Contacts: either the whole contact list of the current item or,
        ''' in split mode, that list with users removed.
        ''' </summary>
        Public AttachedContactList As Act.Framework.Contacts.ContactList = Nothing
        ''' <summary>
        ''' The raw GetContacts result for the current item, from which the other two lists are
        ''' derived.
        ''' </summary>
        Public AttachedContactAndUserList As Act.Framework.Contacts.ContactList = Nothing
        ''' <summary>
        ''' Both picker flags are passed unchanged to the contact picker, and to no other picker.
        ''' </summary>
        Private _OpenPickerEmpty As Boolean = False
        Private _OpenPickerCompanyContacts As Boolean = False


        ''' <summary>
        ''' Must be set before EntityManager: PreferencesNetwork reads its workgroup path, and
        ''' RefreshUI reads its Users, Contacts, Companies, Groups and Opportunities.
        ''' </summary>
        <Browsable(False)> _
       Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As ActFramework)
                _HostFramework = Value
            End Set
        End Property

        ''' <summary>
        ''' Used for the contact picker, the e-mail manager, opening records from grid links and the
        ''' column selection dialog.
        ''' </summary>
        Public Property HostApplication() As ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal Value As ActApplication)
                _HostApplication = Value
            End Set
        End Property


        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As Icon)
                _EntityIcon = Value
            End Set
        End Property

        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As Bitmap)
                _EntityBitMap = Value
            End Set
        End Property


        ''' <summary>
        ''' Throws a NullReferenceException if EntityDescriptor has not been set.
        ''' </summary>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        ''' <summary>
        ''' Returns an empty string when no manager is set. Layout file names and the e-mail lookup
        ''' column name are built from this value, so they then lack the entity prefix.
        ''' </summary>
        Public ReadOnly Property EntityName() As String
            Get
                If EntityManager IsNot Nothing Then
                    Return Me.EntityManager.ManagedEntity.Name
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Setting a non-null manager runs the whole setup in order: prune tabs, set captions,
        ''' update the button, load layouts, then bind the grids. Setting Nothing only clears the
        ''' field.
        ''' </summary>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = Value

                If Value IsNot Nothing Then
                    Try

                        Enabled = True
                        ' ParentEntity is a bit set; each flag is isolated with And. For example,
                        ' Contact Or Group keeps the Contacts and Groups tabs and removes the
                        ' Companies and Opportunities tabs.
                        Dim contactsPresent As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntityTypes.Contact) = ParentEntityTypes.Contact
                        Dim companiesPresent As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntityTypes.Company) = ParentEntityTypes.Company
                        Dim groupsPresent As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntityTypes.Group) = ParentEntityTypes.Group
                        Dim oppsPresent As Boolean = (Me.EntityManager.ManagedEntity.ParentEntity And ParentEntityTypes.Opportunity) = ParentEntityTypes.Opportunity


                        ' Removal takes the page out of TabPages, unlike the ACTDisplay* setters,
                        ' which only toggle TabVisible; nothing in this class puts a removed page
                        ' back, so assigning another manager later cannot restore it.
                        If Not contactsPresent Then uiTabControlGallanex1.TabPages.Remove(UiTPContacts)
                        If Not companiesPresent Then uiTabControlGallanex1.TabPages.Remove(UiTPCompanies)
                        If Not groupsPresent Then uiTabControlGallanex1.TabPages.Remove(UiTPGroups)
                        If Not oppsPresent Then uiTabControlGallanex1.TabPages.Remove(UiTPOpportunities)
                    Catch ex As Exception
                        ' A failure here is logged and setup continues with the captions, so a bad
                        ' ParentEntity does not stop the grids from binding.
                        LogError.Write(ex, "AttachedToList:EntityManager:ShowTabs")
                    End Try

                    Try
                        'set tab captions
                        If PreferencesNetwork IsNot Nothing Then
                            _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                            _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                            _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                            _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")
                            UiTPContacts.Text = _ACTEntityContactText
                            UiTPCompanies.Text = _ACTEntityCompanyText
                            UiTPGroups.Text = _ACTEntityGroupText
                            UiTPOpportunities.Text = _ACTEntityOpportunityText
                            ' The button text is rebuilt after the captions change, because it
                            ' embeds them. Layouts are loaded before RefreshUI binds data, so the
                            ' loaded root tables are in place when RefreshUI decides whether to
                            ' call RetrieveStructure.
                            UpdateSelectButtonText()
                            LoadLayouFiles()
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "AttachedToList:EntityManager:Preferences")
                    End Try
                    ' Runs even if both steps above failed. Nothing is shown until
                    ' EntityBindingSource and its Current item exist, because RefreshUI exits
                    ' early without them.
                    RefreshUI(Nothing)

                End If


            End Set
        End Property


        <Browsable(True)> _
       Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored and returned only; nothing in this class reads it.
        ''' </summary>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property

        ''' <summary>
        ''' Moves the CurrentItemChanged subscription from the old source to the new one. No handler
        ''' is attached at design time.
        ''' </summary>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                ' Unhooks the previous source before the field is overwritten; after the
                ' assignment the old reference is gone.
                If _EntityBindingSource IsNot Nothing AndAlso Not Me.DesignMode Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = Value
                Try
                    If Not Me.DesignMode Then
                        If Value IsNot Nothing Then
                            ' Removing before adding leaves exactly one subscription even if the
                            ' same source is assigned twice, because RemoveHandler without a
                            ' matching subscription does nothing.
                            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        Else
                            If _EntityBindingSource IsNot Nothing Then
                                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            End If
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "AttachedToCustomTable:SET:ACTParentBindingManager-EntityName=" & EntityName.ToString)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Built once from two folders: a fixed subfolder under the user's Personal folder and the
        ''' workgroup path of HostFramework's SupplementalFileManager. Reading it with HostFramework
        ''' unset throws.
        ''' </summary>
        Private ReadOnly Property PreferencesNetwork() As Preferences_Impact
            Get
                If _PreferencesNetwork Is Nothing Then
                    _PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString())
                End If
                Return _PreferencesNetwork
            End Get
        End Property

        Private ReadOnly Property PreferencesEntity() As Preferences_View
            Get


                If _PreferencesEntity Is Nothing Then

                    ' The shared flag is True only when the preference is exactly "TRUE"; "true"
                    ' or "Yes" give False.
                    _PreferencesEntity = New Preferences_View(PreferencesNetwork.PreferenceFolder, PreferencesNetwork.PreferenceFolderShared, HostFramework.CurrentDatabase, EntityName, IIf(PreferencesNetwork.SharedPreferences = "TRUE", True, False), String.Empty)
                End If
                Return _PreferencesEntity
            End Get
        End Property

        <TypeConverterAttribute(GetType(DesignerTypeConverter)) _
       , Description("Can the end-user remove this control from the form.") _
       , Browsable(False) _
             , Category("ACT!") _
       , DefaultValue(True)> _
      Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        <Description("Set the ACT! field ") _
      , Browsable(False) _
       , TypeConverterAttribute(GetType(ACTCustomTableFieldList)) _
       , Category("ACT!")> _
       Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property


        <Description("The users and/or teams which have privileges to this feild") _
        , Browsable(True) _
        , Category("ACT!") _
        , Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        <Category("ACT!") _
             , Description("Set the ACT! table") _
             , Browsable(False)> _
             Public Property ACTTable() As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal Value As String)
                _ACTTable = Value
            End Set
        End Property

        ''' <summary>
        ''' Always reads False, and the setter ignores any value, so the designer cannot make this
        ''' control bindable.
        ''' </summary>
        <Description("Is this Bindable ") _
           , Category("ACT!") _
           , Browsable(False)> _
            Public Property ACTBindable() As Boolean
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Constant "Text", whatever the control shows.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Only changes the colour and repaints; the control's Enabled state is not touched.
        ''' Setting False needs a Parent, since its BackColor is copied.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                If Value = False Then
                    BackColor = Parent.BackColor
                Else
                    BackColor = Color.White
                End If
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the flag and repaints; the control's Visible property is not changed here.
        ''' </summary>
        <Browsable(False)> _
      Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
                Invalidate()
            End Set
        End Property

        <Browsable(False)> _
        Public Property LayoutFileNameandPath_Contacts() As String
            Get
                Return _LayoutFileNameandPath_Contacts
            End Get
            Set(ByVal Value As String)
                _LayoutFileNameandPath_Contacts = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property LayoutFileNameandPath_Companies() As String
            Get
                Return _LayoutFileNameandPath_Companies
            End Get
            Set(ByVal Value As String)
                _LayoutFileNameandPath_Companies = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property LayoutFileNameandPath_Opportunities() As String
            Get
                Return _LayoutFileNameandPath_Opportunities
            End Get
            Set(ByVal Value As String)
                _LayoutFileNameandPath_Opportunities = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property LayoutFileNameandPath_Groups() As String
            Get
                Return _LayoutFileNameandPath_Groups
            End Get
            Set(ByVal Value As String)
                _LayoutFileNameandPath_Groups = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property LayoutFileNameandPath_Users() As String
            Get
                Return _LayoutFileNameandPath_Users
            End Get
            Set(ByVal Value As String)
                _LayoutFileNameandPath_Users = Value
            End Set
        End Property
        <Browsable(False)> _
                Public Property LayoutFileNameandPath_UsersContacts() As String
            Get
                Return _LayoutFileNameandPath_UsersContacts
            End Get
            Set(ByVal Value As String)
                _LayoutFileNameandPath_UsersContacts = Value
            End Set
        End Property

        <Category("Custom") _
            , Browsable(True)> _
            Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Showing the tab also selects it when no tab is selected yet. Errors from that selection,
        ''' such as the page having been removed from the tab control, are ignored.
        ''' </summary>
        <Category("Custom") _
           , Browsable(True) _
           , Description("Hide the Contacts Tab ")> _
           Public Property ACTDisplayContacts() As Boolean
            Get
                Return _ACTDisplayContacts
            End Get
            Set(ByVal Value As Boolean)
                _ACTDisplayContacts = Value
                UiTPContacts.TabVisible = Value
                If Value = True Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPContacts
                        Catch ex As Exception
                        End Try
                    End If
                End If

            End Set
        End Property


        ''' <summary>
        ''' Same pattern as ACTDisplayContacts, for the Companies page.
        ''' </summary>
        <Category("Custom") _
            , Browsable(True) _
             , Description("Hide the Company Tab")> _
        Public Property ACTDisplayCompanies() As Boolean
            Get
                Return _ACTDisplayCompanies
            End Get
            Set(ByVal Value As Boolean)
                _ACTDisplayCompanies = Value
                UiTPCompanies.TabVisible = Value
                If Value = True Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPCompanies
                        Catch ex As Exception
                        End Try
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' Same pattern as ACTDisplayContacts, for the Groups page.
        ''' </summary>
        <Category("Custom") _
             , Browsable(True) _
             , Description("Hide the Group Tab ")> _
        Public Property ACTDisplayGroups() As Boolean
            Get
                Return _ACTDisplayGroups
            End Get
            Set(ByVal Value As Boolean)
                _ACTDisplayGroups = Value
                UiTPGroups.TabVisible = Value
                If Value = True Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPGroups
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting True shows only one of the two user pages, chosen by ACTUsersColumns. Setting
        ''' False hides only UiTPUsers; for example, with ACTUsersColumns = "ContactList" the
        ''' UsersContacts page stays visible.
        ''' </summary>
        <Category("Custom") _
               , Browsable(True) _
               , Description("Hide the Users Tab ")> _
        Public Property ACTDisplayUsers() As Boolean
            Get
                Return _ACTDisplayUsers
            End Get
            Set(ByVal Value As Boolean)
                _ACTDisplayUsers = Value
                UiTPUsers.TabVisible = Value
                If Value = True Then
                    If ACTUsersColumns = "UserList" Then
                        UiTPUsers.TabVisible = True
                        UiTPUsersContacts.TabVisible = False
                    Else
                        UiTPUsers.TabVisible = False
                        UiTPUsersContacts.TabVisible = True
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as ACTDisplayContacts, for the Opportunities page; it defaults to False,
        ''' unlike the other tabs.
        ''' </summary>
        <Category("Custom") _
               , Browsable(True) _
               , Description("Hide the Opportunity Tab ")> _
        Public Property ACTDisplayOpportunities() As Boolean
            Get
                Return _ACTDisplayOpportunities
            End Get
            Set(ByVal Value As Boolean)
                _ACTDisplayOpportunities = Value
                UiTPOpportunities.TabVisible = Value
                If Value = True Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPOpportunities
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Shows or hides the single select button used for every tab.
        ''' </summary>
        <Category("Custom") _
               , Browsable(True) _
               , Description("Show/Hide the [Select] button")> _
        Public Property ACTShowSelectButton() As Boolean
            Get
                Return _ACTShowSelectButton
            End Get
            Set(ByVal Value As Boolean)
                _ACTShowSelectButton = Value
                Me.uibtnContactsAdd.Visible = _ACTShowSelectButton
            End Set
        End Property

        ''' <summary>
        ''' Read only inside RefreshUI, so a change takes effect at the next refresh of the current
        ''' item.
        ''' </summary>
        <Category("Custom") _
           , Browsable(True) _
           , Description("Set the Tab Mode ") _
           , TypeConverterAttribute(GetType(ACTTabModeUsersStyleConverter))> _
             Public Property ACTUsersStyle() As String
            Get
                Return _ACTUsersStyle
            End Get
            Set(ByVal Value As String)
                _ACTUsersStyle = Value
            End Set
        End Property

        ''' <summary>
        ''' Switches between the Users page and the UsersContacts page at once, and selects the
        ''' shown page if no tab is selected.
        ''' </summary>
        <Browsable(True) _
          , Description("Contact or Users style columns ") _
                        , TypeConverterAttribute(GetType(ACTTabModeUsersListStyleConverter)) _
        , Category("Custom")> _
        Public Property ACTUsersColumns() As String
            Get
                Return _ACTUsersColumns
            End Get
            Set(ByVal Value As String)
                _ACTUsersColumns = Value
                If Value = "UserList" Then
                    UiTPUsersContacts.TabVisible = False
                    UiTPUsers.TabVisible = True
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPUsers
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    UiTPUsers.TabVisible = False
                    UiTPUsersContacts.TabVisible = True
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPUsersContacts
                        Catch ex As Exception
                        End Try
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' Only the contact picker receives this flag; the company, group and opportunity pickers
        ''' ignore it.
        ''' </summary>
        <Category("Custom") _
                     , Browsable(True) _
                                  , DefaultValue(False) _
                                               , Description("Open the picker form with no contacts selected. ( Contact picker only.)")> _
        Public Property OpenPickerEmpty() As Boolean
            Get
                Return _OpenPickerEmpty
            End Get
            Set(ByVal value As Boolean)
                _OpenPickerEmpty = value
            End Set
        End Property

        <Browsable(True) _
            , DefaultValue(False) _
             , Category("Custom") _
             , Description("Open the picker form displaying only contacts attached to the current companies attached.")> _
        Public Property OpenPickerCompanyContacts() As Boolean
            Get
                Return _OpenPickerCompanyContacts
            End Get
            Set(ByVal value As Boolean)
                _OpenPickerCompanyContacts = value
            End Set
        End Property


        ''' <summary>
        ''' The implicit MyBase.New call runs before these lines, so uibtnContactsAdd must exist by
        ''' then. The button is brought in front of the tab area, and TabIndex 999 with TabStop
        ''' False keeps the control out of keyboard tab order.
        ''' </summary>
        Public Sub New()
            uibtnContactsAdd.BringToFront()
            Me.TabIndex = 999
            Me.TabStop = False

        End Sub


        ''' <summary>
        ''' Layouts are written each time the control validates. Exceptions are dropped here;
        ''' Savelayouts already logs its own.
        ''' </summary>
        Public Sub MyBase_Validating() Handles MyBase.Validating
            Try
                Savelayouts()
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Keeps the button caption in step with the active tab.
        ''' </summary>
        Private Sub TabControlGallanex1_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles uiTabControlGallanex1.SelectedTabChanged
            Me.UpdateSelectButtonText()
        End Sub

        ''' <summary>
        ''' For example, with the contacts caption "Contacts" the button reads "[ Select Contacts
        ''' ]". The UsersContacts page has no case, so the previous text stays. A null SelectedTab
        ''' throws, and the error is ignored.
        ''' </summary>
        Private Sub UpdateSelectButtonText()
            Try
                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPContacts.Name
                        Me.uibtnContactsAdd.Text = "[ Select " & _ACTEntityContactText & " ]"
                    Case Me.UiTPCompanies.Name
                        Me.uibtnContactsAdd.Text = "[ Select " & _ACTEntityCompanyText & " ]"
                    Case Me.UiTPGroups.Name
                        Me.uibtnContactsAdd.Text = "[ Select " & _ACTEntityGroupText & " ]"
                    Case Me.UiTPOpportunities.Name
                        Me.uibtnContactsAdd.Text = "[ Select " & _ACTEntityOpportunityText & " ]"
                    Case Me.UiTPUsers.Name
                        Me.uibtnContactsAdd.Text = "[ Select Users ]"

                End Select
            Catch ex As Exception

            End Try
        End Sub


        ''' <summary>
        ''' Dispatches on the name of the selected tab. For each picker, a Nothing result does
        ''' nothing, an empty list shows a message and leaves the item unchanged, and a non-empty
        ''' list replaces the current item's list and triggers a refresh.
        ''' </summary>
        Private Sub uiBtnContacts_click(ByVal sender As Object, ByVal e As EventArgs) Handles uibtnContactsAdd.Click
            Try
                Dim NewList As Act.Framework.Contacts.ContactList = Nothing
                Dim CompanyList As Act.Framework.Companies.CompanyList = Nothing
                Dim GroupList As Act.Framework.Groups.GroupList = Nothing
                Dim OpportunityList As Act.Framework.Opportunities.OpportunityList = Nothing
                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPContacts.Name
                        ' EntityBindingSource.Current is typed Object, so the picker receives it
                        ' as is and SetContacts below is resolved at run time. The extended picker
                        ' is used only when the preference is exactly "TRUE".
                        NewList = CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, EntityBindingSource.Current, _ACTEntityContactText, IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), OpenPickerEmpty, OpenPickerCompanyContacts)
                        If NewList IsNot Nothing Then
                            If NewList.Count = 0 Then
                                MessageBox.Show("You must select at least one contact", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                EntityBindingSource.Current.SetContacts(NewList)
                                ' Called directly so the grids and tab counts show the new list
                                ' right after the set call.
                                EntityChanged(EntityBindingSource, Nothing)

                            End If
                        End If
                    Case Me.UiTPCompanies.Name
                        CompanyList = CustomSubEntity.GetCompaniesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityCompanyText)
                        If CompanyList IsNot Nothing Then
                            If CompanyList.Count = 0 Then
                                MessageBox.Show("You must select at least one company", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else

                                EntityBindingSource.Current.SetCompanies(CompanyList)

                                EntityChanged(EntityBindingSource, Nothing)

                            End If
                        End If
                    Case Me.UiTPGroups.Name
                        GroupList = CustomSubEntity.GetGroupsFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityGroupText)
                        If GroupList IsNot Nothing Then
                            If GroupList.Count = 0 Then
                                MessageBox.Show("You must select at least one group", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else

                                EntityBindingSource.Current.SetGroups(GroupList)

                                EntityChanged(EntityBindingSource, Nothing)

                            End If
                        End If

                    Case Me.UiTPOpportunities.Name
                        OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityOpportunityText)
                        If OpportunityList IsNot Nothing Then
                            If OpportunityList.Count = 0 Then
                                MessageBox.Show("You must select at least one opportunity", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                EntityBindingSource.Current.SetOpportunities(OpportunityList)

                                EntityChanged(EntityBindingSource, Nothing)
                            End If
                        End If
                    ' The Users tab passes AttachedUserList to Users.GetUsers; this handler writes
                    ' nothing back to the current item and does not refresh afterwards.
                    Case Me.UiTPUsers.Name
                        Users.GetUsers(HostFramework, AttachedUserList, "Users")

                End Select
            Catch ex As Exception
                ' Any failure in any branch, including a null SelectedTab or EntityBindingSource,
                ' is logged under this label.
                LogError.Write(ex, "txtContact_ButtonClick")
            End Try

        End Sub

        ''' <summary>
        ''' Target of CurrentItemChanged and of the direct calls in the select handler. It ignores
        ''' the event arguments and refreshes everything.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Rebuilds all six grids from the current item: it reads its groups, companies,
        ''' opportunities and contacts, splits users from contacts by style, adds field descriptors,
        ''' binds the grids, builds missing structures and writes count captions.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Dim CompanyList As Act.Framework.Companies.CompanyList = Nothing
            Dim GroupList As Act.Framework.Groups.GroupList = Nothing
            Dim OpportunityList As Act.Framework.Opportunities.OpportunityList = Nothing
            Dim Userslist As Act.Framework.Users.User() = Nothing

            Try
                ' With no source or no current item it returns at once, and the grids keep
                ' whatever they were last bound to.
                If EntityBindingSource Is Nothing Then : Exit Sub : End If
                If EntityBindingSource.Current Is Nothing Then : Exit Sub : End If
                ' Casting the current item throws InvalidCastException for any other type; the
                ' catch logs it and no grid is rebound.
                GroupList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Nothing)
                CompanyList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Nothing)
                ' This is every user in the database, not only attached ones;
                ' GridEX_Users_LoadingRow then marks which rows are attached.
                Userslist = HostFramework.Users.Users
                OpportunityList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(Nothing)

                AttachedContactAndUserList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing)
                ' In the combined style the Users page is removed from the tab control on every
                ' refresh, and AttachedUserList is left as it was, Nothing unless an earlier split
                ' refresh set it.
                If Me.ACTUsersStyle = "Display Users With Contacts" Then
                    Me.uiTabControlGallanex1.TabPages.Remove(Me.UiTPUsers)
                    Me.AttachedContactList = Me.AttachedContactAndUserList
                Else
                    If Me.AttachedContactAndUserList IsNot Nothing Then
                        ' In split mode a Nothing contact result skips both assignments, so the
                        ' user and contact lists from the previous refresh stay bound.
                        Me.AttachedUserList = Users.GetUserListRemoveContacts(Me.HostApplication, Me.HostFramework, Me.AttachedContactAndUserList)
                        Me.AttachedContactList = Contacts.GetContactListRemoveUsers(Me.HostFramework, Me.AttachedContactAndUserList)

                    End If

                End If

                ' Every contact field descriptor is added to the list before it is bound, so those
                ' fields belong to the object the grid reads its columns from.
                If Me.AttachedContactList IsNot Nothing Then
                    For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors()
                        CType(Me.AttachedContactList, Act.Framework.Entities.EntityList).FieldDescriptors.Add(fd)
                    Next
                End If
                If Me.AttachedUserList IsNot Nothing Then

                    For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors()
                        CType(Me.AttachedUserList, Act.Framework.Entities.EntityList).FieldDescriptors.Add(fd)

                    Next
                End If
                If CompanyList IsNot Nothing Then

                    For Each fd As Act.Framework.Companies.CompanyFieldDescriptor In Me.HostFramework.Companies.GetCompanyFieldDescriptors()
                        CType(CompanyList, Act.Framework.Entities.EntityList).FieldDescriptors.Add(fd)

                    Next
                End If
                If GroupList IsNot Nothing Then
                    For Each fd As Act.Framework.Groups.GroupFieldDescriptor In Me.HostFramework.Groups.GetGroupFieldDescriptors()
                        CType(GroupList, Act.Framework.Entities.EntityList).FieldDescriptors.Add(fd)

                    Next
                End If
                If OpportunityList IsNot Nothing Then
                    For Each fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                        CType(OpportunityList, Act.Framework.Entities.EntityList).FieldDescriptors.Add(fd)

                    Next
                End If

                ' Each grid is bound with an empty data member, so the list itself is the root
                ' table. A Nothing list is bound as Nothing.
                GridEX_Contacts.SetDataBinding(Me.AttachedContactList, "")


                GridEX_Companies.SetDataBinding(CompanyList, "")
                GridEX_Groups.SetDataBinding(GroupList, "")
                GridEX_opps.SetDataBinding(OpportunityList, "")
                GridEX_Users.SetDataBinding(Userslist, "")
                GridEX_UsersContacts.SetDataBinding(Me.AttachedUserList, "")


                ' Columns are generated from the data only for grids without a root table, so a
                ' root table already in place, such as one from a loaded layout, is not rebuilt.
                If GridEX_Contacts.RootTable Is Nothing Then GridEX_Contacts.RetrieveStructure()
                If GridEX_Companies.RootTable Is Nothing Then GridEX_Companies.RetrieveStructure()
                If GridEX_Groups.RootTable Is Nothing Then GridEX_Groups.RetrieveStructure()
                If GridEX_Users.RootTable Is Nothing Then GridEX_Users.RetrieveStructure()
                If GridEX_UsersContacts.RootTable Is Nothing Then GridEX_UsersContacts.RetrieveStructure()
                If GridEX_opps.RootTable Is Nothing Then GridEX_opps.RetrieveStructure()

                ' The caption is the name padded to 20 characters, or, when the count is not zero,
                ' the name padded to 13 plus a bracketed count padded to 2. For example,
                ' "Contacts" with 5 items gives "Contacts     [ 5  ]   ". Longer names are not
                ' cut.
                UiTPContacts.Text = _ACTEntityContactText.PadRight(20)
                If Me.AttachedContactList IsNot Nothing Then
                    If Me.AttachedContactList.Count <> 0 Then
                        UiTPContacts.Text = _ACTEntityContactText.PadRight(13) & "[ " & Me.AttachedContactList.Count.ToString("d").PadRight(2, " ") & " ]   "
                    End If
                End If
                UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(20)
                If CompanyList IsNot Nothing Then
                    If CompanyList.Count <> 0 Then
                        UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(13) & "[ " & CompanyList.Count.ToString("d").PadRight(2, " ") & " ]   "
                    End If
                End If

                UiTPGroups.Text = _ACTEntityGroupText.PadRight(20)
                If GroupList IsNot Nothing Then
                    If GroupList.Count <> 0 Then
                        UiTPGroups.Text = _ACTEntityGroupText.PadRight(13) & "[ " & GroupList.Count.ToString("d").PadRight(2, " ") & " ]   "
                    End If
                End If

                UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(20)
                If OpportunityList IsNot Nothing Then
                    If OpportunityList.Count <> 0 Then
                        UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(13) & "[ " & OpportunityList.Count.ToString("d").PadRight(2, " ") & " ]   "
                    End If
                End If

                ' The Users caption uses fixed text rather than a preference, and counts
                ' AttachedUserList, not the full Userslist bound to the grid.
                UiTPUsers.Text = "Users                 "
                If Me.AttachedUserList IsNot Nothing Then
                    If Me.AttachedUserList.Count <> 0 Then
                        UiTPUsers.Text = "Users        [ " & Me.AttachedUserList.Count.ToString("d").PadRight(2, " ") & " ]   "
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "AttachedToList:RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' For each record row, AttachedUserList is searched linearly for a contact whose ID equals
        ''' the user's ID. A match makes the row unchecked with a light gray background; every other
        ''' row is checked. With AttachedUserList Nothing, rows are left untouched.
        ''' </summary>
        Private Sub GridEX_Users_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Users.LoadingRow
            Try

                If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    If Me.AttachedUserList IsNot Nothing Then
                        Dim userID As Guid = CType(e.Row.DataRow, Act.Framework.Users.User).ID
                        Dim isattached As Boolean = False
                        For Each contact As Act.Framework.Contacts.Contact In Me.AttachedUserList
                            If contact.ID = userID Then
                                isattached = True
                                Exit For
                            End If
                        Next
                        If isattached = True Then
                            e.Row.CheckState = Janus.Windows.GridEX.RowCheckState.Unchecked
                            Dim IDgrdEx As New Janus.Windows.GridEX.GridEXFormatStyle

                            IDgrdEx.BackColor = Color.LightGray
                            e.Row.RowStyle = IDgrdEx
                        Else
                            e.Row.CheckState = Janus.Windows.GridEX.RowCheckState.Checked
                        End If

                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GridEX_Users_LoadingRow")
            End Try
        End Sub

        ''' <summary>
        ''' Same marking as the Users grid, except that the rows here are Contact objects. Errors
        ''' are logged under the Users handler's label.
        ''' </summary>
        Private Sub GridEX_UsersContacts_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_UsersContacts.LoadingRow
            Try

                If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    If Me.AttachedUserList IsNot Nothing Then
                        Dim userID As Guid = CType(e.Row.DataRow, Act.Framework.Contacts.Contact).ID
                        Dim isattached As Boolean = False
                        For Each contact As Act.Framework.Contacts.Contact In Me.AttachedUserList
                            If contact.ID = userID Then
                                isattached = True
                                Exit For
                            End If
                        Next
                        If isattached = True Then
                            e.Row.CheckState = Janus.Windows.GridEX.RowCheckState.Unchecked
                            Dim IDgrdEx As New Janus.Windows.GridEX.GridEXFormatStyle

                            IDgrdEx.BackColor = Color.LightGray
                            e.Row.RowStyle = IDgrdEx
                        Else
                            e.Row.CheckState = Janus.Windows.GridEX.RowCheckState.Checked
                        End If

                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GridEX_Users_LoadingRow")
            End Try
        End Sub


        ''' <summary>
        ''' Shared by all six grids; sender is late-bound as the grid. The clicked cell's value is
        ''' tested in order: text containing "WWW" in any case is started as a link, text containing
        ''' "@" is treated as e-mail, an existing file or folder is opened, and anything else opens
        ''' the row's record. A file path containing "@" is therefore handled as e-mail.
        ''' </summary>
        Private Sub GridEX1_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Companies.LinkClicked, GridEX_Contacts.LinkClicked, GridEX_Users.LinkClicked, GridEX_UsersContacts.LinkClicked, GridEX_Groups.LinkClicked, GridEX_opps.LinkClicked
            Try
                Dim Locater As String
                Dim ManagedSubEntity As CustomSubEntityGallanex
                Locater = sender.GetRow(sender.row).datarow.Fields(sender.currentcolumn.datamember.ToString, True)
                If Locater.ToUpper.IndexOf("WWW") <> -1 Then
                    Process.Start(Locater)
                ElseIf Locater.IndexOf("@") <> -1 Then
                    ' When the host can send e-mail, the message is built from the sub-entity's
                    ' contacts. Otherwise the clicked value is prefixed with "mailto:" and handed
                    ' to the shell.
                    If ActEnvironment.CanEmail() = True Then
                        ManagedSubEntity = Nothing
                        ' The sub-entity is found through the clicked grid's current row and its
                        ' "<EntityName>ID" column. The e-mail then goes to all of that
                        ' sub-entity's contacts, not only the clicked address.
                        ManagedSubEntity = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(sender.GetRow(sender.Row).DataRow(Me.EntityName & "ID").ToString), Me.EntityManager)
                        If ManagedSubEntity IsNot Nothing Then
                            Me.HostApplication.UIEmailManager.CreateEmailForContactList(ManagedSubEntity.GetContacts(Nothing))
                        End If
                    Else
                        Locater = "mailto:" & Locater
                        Process.Start(Locater)
                    End If

                Else
                    If File.Exists(Locater) Then
                        Process.Start(Locater)
                    ElseIf Directory.Exists(Locater) Then
                        Process.Start(Locater)
                    Else
                        ' The current item's late-bound update() is called before the host is
                        ' asked to show the record. If the row object matches none of the four
                        ' types, for example a user row, nothing else happens.
                        EntityBindingSource.Current.update()
                        If TypeOf sender.GetRow(sender.row).datarow Is Act.Framework.Contacts.Contact Then
                            ACTAPPFunctions.ShowContact(Me.HostApplication, sender.GetRow(sender.row).datarow)
                        ElseIf TypeOf sender.GetRow(sender.row).datarow Is Act.Framework.Companies.Company Then
                            ACTAPPFunctions.ShowCompany(Me.HostApplication, sender.GetRow(sender.row).datarow)
                        ElseIf TypeOf sender.GetRow(sender.row).datarow Is Act.Framework.Groups.Group Then
                            ACTAPPFunctions.ShowGroup(Me.HostApplication, sender.GetRow(sender.row).datarow)
                        ElseIf TypeOf sender.GetRow(sender.row).datarow Is Act.Framework.Opportunities.Opportunity Then
                            ACTAPPFunctions.ShowOpportunity(Me.HostApplication, sender.GetRow(sender.row).datarow)
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GridEX1_LinkClicked")
            End Try


        End Sub

        ''' <summary>
        ''' Maps context-menu commands to actions by key. Unmatched keys are ignored.
        ''' </summary>
        Private Sub UiContextMenu1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu1.CommandClick
            Select Case e.Command.Key
                Case mnuCustomizeColumns.Key
                    OpenCustomizeColumns()
                Case mnuAppearances.Key
                    OpenAppearance()
                Case mnuExportto.Key
                    GridExExportClick()
                Case mnuExportToExcel.Key
                    Export2Excel()
                Case mnuGroupBy.Key
                    OpenGroupBy()
                Case mnuPrint.Key
                    OpenPrintPreview()
                Case mnuSort.Key
                    OpenSort()

            End Select
        End Sub

        ''' <summary>
        ''' Always previews GridEX_Contacts, whatever tab is active. PreferencesEntity is created
        ''' here on first use, which needs EntityName and HostFramework.
        ''' </summary>
        Public Sub OpenPrintPreview()
            Try

                Gallanex.Common.GridEx.GridExFunctions.PrintPreview(Me.ParentForm, Me.GridEX_Contacts, PreferencesEntity, HostFramework.CurrentDatabase)
            Catch ex As Exception
                LogError.Write(ex, "OpenPrintPreview")
            End Try
        End Sub

        ''' <summary>
        ''' The grid comes from the active tab. The UsersContacts page, or any other, falls through
        ''' to GridEX_Contacts. On OK the grid is refetched and repainted so the new sort shows.
        ''' </summary>
        Public Sub OpenSort()
            Try
                Dim MyGrid As Janus.Windows.GridEX.GridEX = Nothing


                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPCompanies.Name
                        MyGrid = Me.GridEX_Companies
                    Case Me.UiTPContacts.Name
                        MyGrid = Me.GridEX_Contacts
                    Case Me.UiTPGroups.Name
                        MyGrid = Me.GridEX_Groups
                    Case Me.UiTPOpportunities.Name
                        MyGrid = Me.GridEX_opps
                    Case Me.UiTPUsers.Name
                        MyGrid = Me.GridEX_Users
                    Case Else
                        MyGrid = Me.GridEX_Contacts
                End Select

                ' ParentForm must be a frmSubEntityItemEditGallanex. On any other form the cast
                ' throws and the error is only logged.
                Dim ofrmSort As New frmSort(ACTData.ACTTableName.TBL_CUSTOM, False, False, CType(Me.ParentForm, frmSubEntityItemEditGallanex).GetEntityName)
                If ofrmSort.ShowDialog(MyGrid, Me.ParentForm) = DialogResult.OK Then
                    MyGrid.Refetch()
                    MyGrid.Refresh()
                End If
            Catch ex As Exception
                LogError.Write(ex, "OpenSort")
            End Try
        End Sub

        Public Sub OpenGroupBy()
            Try
                Dim MyGrid As Janus.Windows.GridEX.GridEX = Nothing
                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPCompanies.Name
                        MyGrid = Me.GridEX_Companies
                    Case Me.UiTPContacts.Name
                        MyGrid = Me.GridEX_Contacts
                    Case Me.UiTPGroups.Name
                        MyGrid = Me.GridEX_Groups
                    Case Me.UiTPOpportunities.Name
                        MyGrid = Me.GridEX_opps
                    Case Me.UiTPUsers.Name
                        MyGrid = Me.GridEX_Users
                    Case Else
                        MyGrid = Me.GridEX_Contacts
                End Select


                ' Needs the same ParentForm type as OpenSort; here the table is passed as the text
                ' "TBL_CUSTOM" instead of the enum value.
                Dim ofrmSort As New Gallanex.Common.GridEx.frmGroupBy("TBL_CUSTOM", False, False, CType(Me.ParentForm, frmSubEntityItemEditGallanex).GetEntityName)
                If ofrmSort.ShowDialog(MyGrid, Me.ParentForm) = DialogResult.OK Then
                    MyGrid.Refetch()
                    MyGrid.Refresh()
                End If
            Catch ex As Exception
                LogError.Write(ex, "OpenGroupBy")
            End Try
        End Sub

        ''' <summary>
        ''' Exports the active tab's grid to "export.xls" in the user's Personal folder and uses the
        ''' path the exporter returns. If that file exists, a late-bound "Excel.Application" COM
        ''' object opens it and is made visible. Every exception, whatever its cause, shows the same
        ''' fixed message and is not logged.
        ''' </summary>
        Public Sub Export2Excel()
            Try
                Dim MyGrid As Janus.Windows.GridEX.GridEX = Nothing

                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPCompanies.Name
                        MyGrid = Me.GridEX_Companies
                    Case Me.UiTPContacts.Name
                        MyGrid = Me.GridEX_Contacts
                    Case Me.UiTPGroups.Name
                        MyGrid = Me.GridEX_Groups
                    Case Me.UiTPOpportunities.Name
                        MyGrid = Me.GridEX_opps
                    Case Me.UiTPUsers.Name
                        MyGrid = Me.GridEX_Users
                    Case Else
                        MyGrid = Me.GridEX_Contacts
                End Select
                Dim sExportFile As String
                Dim oEx As Object
                sExportFile = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\export.xls"
                sExportFile = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(MyGrid, sExportFile)
                If File.Exists(sExportFile) Then
                    ' An empty server name makes CreateObject start the object on the local
                    ' machine.
                    oEx = CreateObject("Excel.Application", "")
                    oEx.Workbooks.Open(sExportFile)
                    oEx.Visible = True
                    oEx = Nothing
                End If
            Catch ex As Exception
                MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
            End Try
        End Sub

        ''' <summary>
        ''' The exporter picks the file path; when the returned file exists it is opened with its
        ''' associated program through the shell.
        ''' </summary>
        Public Sub GridExExportClick()
            Try
                Dim MyGrid As Janus.Windows.GridEX.GridEX = Nothing
                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPCompanies.Name
                        MyGrid = Me.GridEX_Companies
                    Case Me.UiTPContacts.Name
                        MyGrid = Me.GridEX_Contacts
                    Case Me.UiTPGroups.Name
                        MyGrid = Me.GridEX_Groups
                    Case Me.UiTPOpportunities.Name
                        MyGrid = Me.GridEX_opps
                    Case Me.UiTPUsers.Name
                        MyGrid = Me.GridEX_Users
                    Case Else
                        MyGrid = Me.GridEX_Contacts
                End Select

                Dim sExportFile As String = ""
                sExportFile = Gallanex.Common.GridEx.GridExFunctions.Export(MyGrid, Nothing)
                If File.Exists(sExportFile) Then
                    Process.Start(sExportFile)

                End If
            Catch ex As Exception
                LogError.Write(ex, "GridExExportClick")
            End Try


        End Sub

        ''' <summary>
        ''' Settings go to the dialog as upper-case text: Boolean.ToString gives "TRUE" or "FALSE",
        ''' and the TotalRow enum gives "TRUE", "FALSE" or "DEFAULT". The dialog result is not
        ''' checked, so the values are read back however it closes; "DEFAULT" becomes False unless
        ''' changed. All layouts are then saved.
        ''' </summary>
        Private Sub OpenAppearance()
            Try
                Dim MyGrid As Janus.Windows.GridEX.GridEX = Nothing
                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPCompanies.Name
                        MyGrid = Me.GridEX_Companies
                    Case Me.UiTPContacts.Name
                        MyGrid = Me.GridEX_Contacts
                    Case Me.UiTPGroups.Name
                        MyGrid = Me.GridEX_Groups
                    Case Me.UiTPOpportunities.Name
                        MyGrid = Me.GridEX_opps
                    Case Me.UiTPUsers.Name
                        MyGrid = Me.GridEX_Users
                    Case Else
                        MyGrid = Me.GridEX_Contacts
                End Select


                Dim ofrmappearance As New Gallanex.Common.GridEx.frmAppearance()
                ofrmappearance.Grid = MyGrid
                ofrmappearance.ShowGroupByheader = MyGrid.GroupByBoxVisible.ToString.ToUpper
                ofrmappearance.ShowTotalRow = MyGrid.TotalRow.ToString.ToUpper
                ofrmappearance.ShowDialog(Me.ParentForm)
                MyGrid.GroupByBoxVisible = IIf(ofrmappearance.ShowGroupByheader = "TRUE", True, False)
                If ofrmappearance.ShowTotalRow = "TRUE" Then
                    MyGrid.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
                Else
                    MyGrid.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
                End If

                Me.Savelayouts()
            Catch ex As Exception
                LogError.Write(ex, "OpenAppearance")
            End Try
        End Sub

        ''' <summary>
        ''' For the active tab, columns for every field descriptor are first added to a grid, each
        ''' addition in its own Try so a failure there still lets the column dialog open. The Users
        ''' case adds columns to GridEX_Contacts but opens the dialog on GridEX_Users.
        ''' </summary>
        Private Sub OpenCustomizeColumns()
            Dim MyGrid As Janus.Windows.GridEX.GridEX = Nothing
            Try

                Select Case Me.uiTabControlGallanex1.SelectedTab.Name
                    Case Me.UiTPCompanies.Name
                        Try
                            Companies.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEX_Companies, False)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenCustomizeColumns.Companies.AddColumnsFromDatabase")
                        End Try

                        MyGrid = Me.GridEX_Companies
                    Case Me.UiTPContacts.Name
                        Try
                            Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEX_Contacts, False, False)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenCustomizeColumns.Contacts.AddColumnsFromDatabase")
                        End Try

                        MyGrid = Me.GridEX_Contacts
                    Case Me.UiTPGroups.Name
                        Try
                            Groups.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEX_Groups, False)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenCustomizeColumns.Groups.AddColumnsFromDatabase")
                        End Try

                        MyGrid = Me.GridEX_Groups
                    Case Me.UiTPOpportunities.Name
                        Try
                            Opportunities.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEX_opps, False)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenCustomizeColumns.Opportunities.AddColumnsFromDatabase")
                        End Try
                        MyGrid = Me.GridEX_opps
                    Case Me.UiTPUsers.Name
                        Try
                            Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEX_Contacts, False, False)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenCustomizeColumns.Contacts.AddColumnsFromDatabase")
                        End Try
                        MyGrid = Me.GridEX_Users
                    Case Else
                        Try
                            ' The fallback passes True as the last argument, where the Contacts
                            ' tab passes False.
                            Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEX_Contacts, False, True)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenCustomizeColumns.Contacts.AddColumnsFromDatabase")
                        End Try

                        MyGrid = Me.GridEX_Contacts


                End Select


                Dim ofrmSelectColumns As New Gallanex.Common.GridEx.frmSelectColumns(Me.HostApplication, HostFramework)
                If ofrmSelectColumns.ShowDialog(HostApplication, Nothing, MyGrid, Me.EntityName) = Windows.Forms.DialogResult.OK Then
                    ' ColumnAutoResize is switched off for the AutoSizeColumns call and then
                    ' restored to its prior value. DoEvents lets pending window messages run
                    ' before the restore, and layouts are saved only when the dialog returns OK.
                    Dim LeaveColumnAutoResize As Boolean = MyGrid.ColumnAutoResize
                    MyGrid.ColumnAutoResize = False
                    MyGrid.AutoSizeColumns()
                    Application.DoEvents()
                    MyGrid.ColumnAutoResize = LeaveColumnAutoResize
                    Me.Savelayouts()
                End If
            Catch ex As Exception
                ' The log text includes the contacts layout path, whatever tab was active.
                LogError.Write(ex, "OpenCustomizeColumns - " & LayoutFileNameandPath_Contacts)
            End Try
        End Sub

        ''' <summary>
        ''' Writes every grid's layout to its file, filling in unset paths with the same pattern
        ''' LoadLayouFiles uses. Each file is opened with FileMode.Create, which replaces any
        ''' existing content. An exception stops the remaining grids from being saved and is logged.
        ''' </summary>
        Private Sub Savelayouts()
            Try
                Dim LayoutFileStreams As System.IO.FileStream
                If LayoutFileNameandPath_Contacts Is Nothing Then LayoutFileNameandPath_Contacts = Me.PreferencesNetwork.PreferenceFolderShared & EntityName & ".Contacts.AttachedList"
                ' If any one path is longer than 248 characters, the method returns before writing
                ' anything. For example, a 249-character Groups path also blocks the Contacts
                ' file, which is checked earlier but written later.
                If LayoutFileNameandPath_Contacts.Length > 248 Then Exit Sub
                If LayoutFileNameandPath_Companies Is Nothing Then LayoutFileNameandPath_Companies = Me.PreferencesNetwork.PreferenceFolderShared & EntityName & ".Companies.AttachedList"
                If LayoutFileNameandPath_Companies.Length > 248 Then Exit Sub
                If LayoutFileNameandPath_Groups Is Nothing Then LayoutFileNameandPath_Groups = Me.PreferencesNetwork.PreferenceFolderShared & EntityName & ".Groups.AttachedList"
                If LayoutFileNameandPath_Groups.Length > 248 Then Exit Sub
                If LayoutFileNameandPath_Opportunities Is Nothing Then LayoutFileNameandPath_Opportunities = Me.PreferencesNetwork.PreferenceFolderShared & EntityName & ".Opportunities.AttachedList"
                If LayoutFileNameandPath_Opportunities.Length > 248 Then Exit Sub
                If LayoutFileNameandPath_Users Is Nothing Then LayoutFileNameandPath_Users = Me.PreferencesNetwork.PreferenceFolderShared & EntityName & ".Users.AttachedList"
                If LayoutFileNameandPath_Users.Length > 248 Then Exit Sub
                If LayoutFileNameandPath_UsersContacts Is Nothing Then LayoutFileNameandPath_UsersContacts = Me.PreferencesNetwork.PreferenceFolderShared & EntityName & ".UsersContacts.AttachedList"
                If LayoutFileNameandPath_UsersContacts.Length > 248 Then Exit Sub

                If LayoutFileNameandPath_Contacts IsNot Nothing Then
                    LayoutFileStreams = New System.IO.FileStream(LayoutFileNameandPath_Contacts, FileMode.Create)
                    GridEX_Contacts.SaveLayoutFile(LayoutFileStreams)
                    LayoutFileStreams.Close()
                End If

                If LayoutFileNameandPath_Companies IsNot Nothing Then
                    LayoutFileStreams = New System.IO.FileStream(LayoutFileNameandPath_Companies, FileMode.Create)
                    GridEX_Companies.SaveLayoutFile(LayoutFileStreams)
                    LayoutFileStreams.Close()
                End If

                If LayoutFileNameandPath_Groups IsNot Nothing Then
                    LayoutFileStreams = New System.IO.FileStream(LayoutFileNameandPath_Groups, FileMode.Create)
                    GridEX_Groups.SaveLayoutFile(LayoutFileStreams)
                    LayoutFileStreams.Close()
                End If

                If LayoutFileNameandPath_Opportunities IsNot Nothing Then
                    LayoutFileStreams = New System.IO.FileStream(LayoutFileNameandPath_Opportunities, FileMode.Create)
                    GridEX_opps.SaveLayoutFile(LayoutFileStreams)
                    LayoutFileStreams.Close()
                End If

                If LayoutFileNameandPath_Users IsNot Nothing Then
                    LayoutFileStreams = New System.IO.FileStream(LayoutFileNameandPath_Users, FileMode.Create)
                    GridEX_Users.SaveLayoutFile(LayoutFileStreams)
                    LayoutFileStreams.Close()
                End If
                If LayoutFileNameandPath_UsersContacts IsNot Nothing Then
                    LayoutFileStreams = New System.IO.FileStream(LayoutFileNameandPath_UsersContacts, FileMode.Create)
                    GridEX_UsersContacts.SaveLayoutFile(LayoutFileStreams)
                    LayoutFileStreams.Close()
                End If


            Catch ex As Exception
                LogError.Write(ex, "SaveLayouts")
            End Try
        End Sub

        ''' <summary>
        ''' Unlike Savelayouts, this always overwrites all six paths, so paths assigned before
        ''' EntityManager is set are replaced. Each file is loaded in its own Try, so one unreadable
        ''' layout does not stop the rest, and a missing file leaves that grid's layout as it is.
        ''' </summary>
        Private Sub LoadLayouFiles()
            Try
                ' The folder is joined directly to EntityName with no separator added, so it must
                ' already end in one. For entity "Projects" the Groups file is the shared folder
                ' followed by "Projects.Groups.AttachedList".
                Dim LayoutPath As String = Me.PreferencesNetwork.PreferenceFolderShared
                LayoutFileNameandPath_Contacts = LayoutPath & EntityName & ".Contacts.AttachedList"
                LayoutFileNameandPath_Companies = LayoutPath & EntityName & ".Companies.AttachedList"
                LayoutFileNameandPath_Groups = LayoutPath & EntityName & ".Groups.AttachedList"
                LayoutFileNameandPath_Opportunities = LayoutPath & EntityName & ".Opportunities.AttachedList"
                LayoutFileNameandPath_Users = LayoutPath & EntityName & ".Users.AttachedList"
                LayoutFileNameandPath_UsersContacts = LayoutPath & EntityName & ".UsersContacts.AttachedList"

                If File.Exists(LayoutFileNameandPath_Contacts) Then

                    Try
                        ' Using closes the stream even when LoadLayoutFile throws, so a failed
                        ' load does not keep the file open.
                        Using LayoutFileStreams As New System.IO.FileStream(LayoutFileNameandPath_Contacts, FileMode.Open)
                            GridEX_Contacts.LoadLayoutFile(LayoutFileStreams)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Contacts")

                    End Try
                End If
                If File.Exists(LayoutFileNameandPath_Companies) Then

                    Try
                        Using LayoutFileStreams As New System.IO.FileStream(LayoutFileNameandPath_Companies, FileMode.Open)
                            GridEX_Companies.LoadLayoutFile(LayoutFileStreams)
                        End Using

                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Companies")
                    End Try
                End If
                If File.Exists(LayoutFileNameandPath_Groups) Then
                    Try
                        Using LayoutFileStreams As New System.IO.FileStream(LayoutFileNameandPath_Groups, FileMode.Open)
                            GridEX_Groups.LoadLayoutFile(LayoutFileStreams)
                        End Using

                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Groups")
                    End Try
                End If
                If File.Exists(LayoutFileNameandPath_Opportunities) Then
                    Try
                        Using LayoutFileStreams As New System.IO.FileStream(LayoutFileNameandPath_Opportunities, FileMode.Open)
                            GridEX_opps.LoadLayoutFile(LayoutFileStreams)
                        End Using

                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Opportunities")
                    End Try
                End If
                If File.Exists(LayoutFileNameandPath_Users) Then
                    Try
                        Using LayoutFileStreams As New System.IO.FileStream(LayoutFileNameandPath_Users, FileMode.Open)
                            GridEX_Users.LoadLayoutFile(LayoutFileStreams)
                        End Using

                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Users")
                    End Try
                End If
                If File.Exists(LayoutFileNameandPath_UsersContacts) Then
                    Try
                        Using LayoutFileStreams As New System.IO.FileStream(LayoutFileNameandPath_UsersContacts, FileMode.Open)
                            GridEX_UsersContacts.LoadLayoutFile(LayoutFileStreams)
                        End Using

                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.UsersContacts")
                    End Try
                End If


            Catch ex As Exception
                LogError.Write(ex, "LoadLayouFiles")
            End Try
        End Sub

    End Class

End Namespace
#End Region
