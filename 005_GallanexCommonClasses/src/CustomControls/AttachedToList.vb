' Lists the contacts, companies, groups, opportunities and users linked to one record on six
' tabbed Janus GridEX grids, and lets the user replace those links through pickers. In bound mode,
' the CurrentItemChanged event of EntityBindingSource runs RefreshUI over the current
' CustomSubEntityGallanex. In opportunity mode, the three-argument constructor subscribes to host
' events so that RefreshOpp reloads from the host's current opportunity. Both refreshes split
' users from contacts according to ACTUsersStyle, rebind the grids and write counts into the tab
' captions. UpdateLayoutNames names the layout files, LoadLayouFiles reads them and Savelayouts
' writes them, and all three need HostFramework set first.
Imports ComponentModel = System.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies

Imports Act.UI
Imports Act.UI.Contacts

Imports Janus.Windows.GridEX

Imports Act.Framework.Database
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports System.Runtime.InteropServices

Imports Gallanex.Common.Database.DatabaseFunctions
Imports Act.Framework.Entities
Imports Act.Framework.Opportunities
Imports Act.Framework.Users
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework

Imports Janus.Data

Namespace CustomControls
''' <summary>
''' User control that lists the records linked to a custom sub-entity record, or to the host's
''' current opportunity. Bound mode uses EntityBindingSource; opportunity mode uses the
''' three-argument constructor.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DataGridView))> _
<System.ComponentModel.Category("Custom")> _
<System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
<System.ComponentModel.Description("ACT! Table ")> _
<ComponentModel.Localizable(True)> _
<ComponentModel.Browsable(True)>
Public Class AttachedToList
    Inherits usrAttachedToList
    ''' <summary>
    ''' One delegate instance is kept so that RemoveHandler on CurrentOpportunityChanged detaches
    ''' exactly what AddHandler attached.
    ''' </summary>
    Private RefreshListDetailsEventHandler As EventHandler = New EventHandler(AddressOf RefreshOpp)
    ''' <summary>
    ''' Only EntityDisplayName reads this, and it returns an empty string while the field is
    ''' Nothing.
    ''' </summary>
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Whether this is Nothing decides the mode. The select button handler, RefreshUI and the link
    ''' handler all branch on it, and any non-Nothing value means bound mode.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    ''' <summary>
    ''' Assigning this through EntityManager prunes tabs, loads the preference texts and layouts,
    ''' and refreshes. EntityName also reads the managed entity's name from it, and that name
    ''' prefixes the preference and layout file names.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    ''' <summary>
    ''' The pickers, both refreshes, the preferences and the link handler read both host references
    ''' without a Nothing check, so they must be assigned before any of those run. The
    ''' three-argument constructor assigns them before anything else.
    ''' </summary>
    Private _HostApplication As ActApplication
    Private _HostFramework As ActFramework
    ''' <summary>
    ''' The properties create both preference objects on first read and then reuse them for the life
    ''' of the control. Nothing here resets them.
    ''' </summary>
    Private _PreferencesNetwork As Preferences_Impact = Nothing
    Private _PreferencesEntity As Preferences_View = Nothing
    ''' <summary>
    ''' AddHostAppplicationHandlers and RemoveHostAppplicationHandlers touch host events only for
    ''' the IAPP value; for NONE both do nothing.
    ''' </summary>
    Private HostApplicationType As HostApplicationType = GallanexEnumorators.HostApplicationType.IAPP
    Private ApplicationMode As ApplicationMode
    ''' <summary>
    ''' UpdateLayoutNames recomputes these six paths at the start of every load and every save, so a
    ''' value set through a public setter lasts only until the next load or save.
    ''' </summary>
    Private _LayoutFileNameandPath_Contacts As String
    Private _LayoutFileNameandPath_Companies As String
    Private _LayoutFileNameandPath_Groups As String
    Private _LayoutFileNameandPath_Opportunities As String
    Private _LayoutFileNameandPath_Users As String
    Private _LayoutFileNameandPath_UsersContacts As String

    ''' <summary>
    ''' These texts name the tabs and the select button. They keep these defaults unless an
    ''' EntityManager assignment reads replacements from the network preferences, and both refreshes
    ''' build the counted tab captions from them.
    ''' </summary>
    Private _ACTEntityContactText As String = "Contacts"
    Private _ACTEntityGroupText As String = "Groups"
    Private _ACTEntityCompanyText As String = "Companies"
    Private _ACTEntityOpportunityText As String = "Opportunities"
    ''' <summary>
    ''' ACTField and ACTTable are only stored and returned by their properties; no other code here
    ''' reads them.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTTable As String = String.Empty
    ''' <summary>
    ''' These fields back the ACTDisplay properties, whose setters push each value to a tab page's
    ''' TabVisible. The defaults alone do not change any page until a setter runs.
    ''' </summary>
    Private _ACTDisplayContacts As Boolean = True
    Private _ACTDisplayCompanies As Boolean = True
    Private _ACTDisplayGroups As Boolean = True
    Private _ACTDisplayOpportunities As Boolean = True
    Private _ACTDisplayUsers As Boolean = True
    Private _ACTDisplayUsersContacts As Boolean = False
    ''' <summary>
    ''' This default is the one style that both refreshes test for. A new control therefore shows
    ''' users inside the contacts grid unless the property is changed before the first refresh.
    ''' </summary>
    Private _ACTUsersStyle As String = "Display Users With Contacts"
    Private _ACTUsersColumns As String = "UserList"
    ''' <summary>
    ''' This field backs ACTShowSelectButton. The button's Visible changes only when the property is
    ''' assigned, not from this initial value.
    ''' </summary>
    Private _ACTShowSelectButton As Boolean = True
    Private _ACTBindable As Boolean = False
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' The value is stored as a Boolean but exposed through a String property, so reads give "True"
    ''' or "False" and writes go through CBool.
    ''' </summary>
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Only the three-argument constructor sets this to True. It moves layout files into the shared
    ''' Opportunity folder and gives e-mail links the current opportunity's name as their subject.
    ''' </summary>
    Private AttachedToOpp As Boolean = False
    ''' <summary>
    ''' These lists are replaced on every refresh, so keep no reference to them across refreshes.
    ''' </summary>
    Public AttachedUserList As ContactList = Nothing
    ''' <summary>
    ''' The contacts grid is bound to this list. Under the users-with-contacts style it is the whole
    ''' fetched list; under any other style it is the fetched list with users removed.
    ''' </summary>
    Public AttachedContactList As ContactList = Nothing
    ''' <summary>
    ''' This holds the raw contact links fetched on each refresh, users included, before the style
    ''' decides how they are split.
    ''' </summary>
    Public AttachedContactAndUserList As ContactList = Nothing
    ''' <summary>
    ''' Both picker options reach only the bound-mode contacts picker. Opportunity mode and the
    ''' other tabs never pass them on.
    ''' </summary>
    Private _OpenPickerEmpty As Boolean = False
    Private _OpenPickerCompanyContacts As Boolean = False

    ''' <summary>
    ''' The property is hidden from the property grid because the framework instance exists only at
    ''' run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(value As ActFramework)
            _HostFramework = value
            ' Clearing the framework also detaches EntityChanged, so the binding source stops
            ' triggering RefreshUI.
            If value Is Nothing And _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End Set
    End Property

    Public Property HostApplication As Act.UI.ActApplication
        Get
            Return _HostApplication
        End Get
        Set(value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    Public Property EntityIcon As Icon
        Get
            Return _EntityIcon
        End Get
        Set(value As Icon)
            _EntityIcon = value
        End Set
    End Property

    Public Property EntityBitMap As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    ''' <summary>
    ''' EntityDescriptor has to be assigned from outside; no code in this class sets it.
    ''' </summary>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            If EntityDescriptor IsNot Nothing Then
                Return EntityDescriptor.DisplayName
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' This fallback name is used for the preference and layout file names when no manager is set.
    ''' </summary>
    Public ReadOnly Property EntityName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Return "OppAttached"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Assigning Nothing only clears the field. Tabs, captions and grid contents stay as they were.
    ''' </summary>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If value IsNot Nothing Then
                Try
                    ' The control is enabled on every non-Nothing assignment, even when the tab
                    ' pruning below then fails.
                    Enabled = True
                    ' ParentEntity is read as bit flags: 1 for contacts, 2 for groups, 4 for
                    ' companies and 8 for opportunities. For example, a value of 5 keeps the
                    ' contacts and companies tabs and removes the groups and opportunities tabs.
                    Dim Contacts As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 1) = 1
                    Dim Companies As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 4) = 4
                    Dim Groups As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 2) = 2
                    Dim Opportunities As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 8) = 8
                    ' Pages are removed from the tab control, not hidden. Setting
                    ' ACTDisplayContacts or the other display properties later cannot bring them
                    ' back, and neither can assigning a later manager with more flags.
                    If Contacts = False Then uiTabControlGallanex1.TabPages.Remove(UiTPContacts)
                    If Companies = False Then uiTabControlGallanex1.TabPages.Remove(UiTPCompanies)
                    If Groups = False Then uiTabControlGallanex1.TabPages.Remove(UiTPGroups)
                    If Opportunities = False Then uiTabControlGallanex1.TabPages.Remove(UiTPOpportunities)
                Catch ex As Exception
                    ' A failure while reading ParentEntity or removing pages is logged, and the
                    ' preference and refresh steps below still run.
                    LogError.Write(ex, "AttachedToList:EntityManager:ShowTabs")
                End Try
                Try
                    ' The PreferencesNetwork getter either returns its cached object or builds one
                    ' from HostFramework. With no framework set, this read throws, and the Catch
                    ' skips the captions, the button text and the layouts together.
                    If PreferencesNetwork IsNot Nothing Then
                        _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                        _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                        _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                        _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")
                        UiTPContacts.Text = _ACTEntityContactText
                        UiTPCompanies.Text = _ACTEntityCompanyText
                        UiTPGroups.Text = _ACTEntityGroupText
                        UiTPOpportunities.Text = _ACTEntityOpportunityText
                        ' The button text is updated after the tab texts change. Layouts load here
                        ' because EntityName now comes from the manager, and that name gives the
                        ' layout file prefix.
                        UpdateSelectButtonText()
                        LoadLayouFiles()
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "AttachedToList:EntityManager:Preferences")
                End Try
                ' This runs even when both blocks above failed. Without a binding source or a
                ' current item, RefreshUI just returns.
                RefreshUI()
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    Public Property EntityBindingSource As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(value As BindingSource)
            ' The old source is detached before it is replaced, so it can no longer trigger
            ' RefreshUI for this control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value
            Try
                ' In the designer no handler is attached, so a binding source set at design time
                ' never runs RefreshUI.
                If Not Me.DesignMode Then
                    If value IsNot Nothing Then
                        ' Removing first stops repeated assignments from attaching EntityChanged
                        ' twice.
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    Else
                        If _EntityBindingSource IsNot Nothing Then
                            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        End If
                    End If
                End If
            Catch ex As Exception
                ' EntityName falls back to its fixed name when no manager is set, so building this
                ' log text does not need a manager.
                LogError.Write(ex, "AttachedToCustomTable:SET:ACTParentBindingManager-EntityName=" + EntityName.ToString)
            End Try
        End Set
    End Property

    Private ReadOnly Property PreferencesNetwork As Preferences_Impact
        Get
            If _PreferencesNetwork Is Nothing Then
                ' The preferences object is created on first use and cached, so HostFramework must
                ' be set before anything reads it.
                _PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
            End If
            Return _PreferencesNetwork
        End Get
    End Property

    ''' <summary>
    ''' Only the first selected row is used.
    ''' </summary>
    Public ReadOnly Property GetContactSelected As Contact
        Get
            ' This goes through the default GetContact property, so the selected row follows the
            ' same DataRow type rules and Nothing results.
            If GridEX_Contacts.SelectedItems.Count > 0 Then
                Return GetContact(GridEX_Contacts.SelectedItems(0).GetRow)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Because this is the class's Default property, it can be read with index syntax on the
    ''' control, passing a grid row. The row's DataRow decides the lookup: a Guid is fetched by ID,
    ''' an Integer indexes the host's current contact list, and a Contact is returned as it is.
    ''' </summary>
    Default Public ReadOnly Property GetContact(ByVal cRow As GridEXRow) As Contact
        Get
            If cRow Is Nothing Then Return Nothing
            ' This reads as (RowType = Record) = False. Group headers, total rows and other
            ' non-record rows return Nothing.
            If cRow.RowType = RowType.Record = False Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetContact:cRow=Nothing"), "GetContact:cRow=Nothing")
                Return Nothing
            End If
            Try
                ' A Guid row is looked up by ID through the Contacts helper against HostFramework.
                If TypeOf cRow.DataRow Is Guid Then Return Contacts.GetContactByGuid(HostFramework, CType(cRow.DataRow, Guid))
                If TypeOf cRow.DataRow Is Integer Then
                    ' An integer DataRow is a 1-based position in the host's current contact list,
                    ' so 1 maps to Item(0). Any failure in the lookup is logged and Nothing is
                    ' returned.
                    If CType(cRow.DataRow, Integer) - 1 > HostApplication.ApplicationState.CurrentContactList.Count Then Return Nothing
                    Return HostApplication.ApplicationState.CurrentContactList.Item(CType(cRow.DataRow, Integer) - 1)
                End If
                If TypeOf cRow.DataRow Is Contact Then Return CType(cRow.DataRow, Contact)
                If HostFramework.IsLoggedOn Then
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetContact")
            End Try
            ' Every path that neither returned a Contact nor threw ends here, including DataRow
            ' types not tested above.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The view preferences take EntityName at their first read and are then cached. A manager
    ''' assigned after that read still uses the earlier name, for example the fallback name.
    ''' </summary>
    Private ReadOnly Property PreferencesEntity As Preferences_View
        Get
            ' Shared preferences are used only when the network setting is exactly "TRUE".
            If _PreferencesEntity Is Nothing Then _PreferencesEntity = New Preferences_View(PreferencesNetwork.PreferenceFolder, PreferencesNetwork.PreferenceFolderShared, HostFramework.CurrentDatabase, EntityName, CBool(IIf(PreferencesNetwork.SharedPreferences = "TRUE", True, False)), String.Empty)
            Return _PreferencesEntity
        End Get
    End Property

#Region "PROPERTIES"
    <System.ComponentModel.Category("ACT!")>
    <System.ComponentModel.DefaultValue(True)>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")>
    <System.ComponentModel.TypeConverter(GetType(CustomControls.DesignerTypeConverter))>
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    <System.ComponentModel.Category("ACT!")>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description("Set the ACT! field ")>
    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")>
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(value As String)
            _ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!")>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description("Set the ACT! table")>
    Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(value As String)
            _ACTTable = value
        End Set
    End Property

    ''' <summary>
    ''' This always reads False and discards any value written, whatever the designer sets.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description("Is this Bindable ")>
    Public Property ACTBindable() As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Only the colors change here. The control's own Enabled property is left alone, so
            ' False does not stop input.
            _isEnabled = value
            ' A disabled control takes its parent's back color, or the inherited default when there
            ' is no Parent yet.
            If Not value = True Then
                If Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Parent.BackColor
            Else
                ' When enabled, the background is always white, whatever the parent's color is.
                Me.BackColor = Color.White
            End If
            ' Invalidate forces a repaint so the new back color shows at once.
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only the flag is stored and the control repainted; the control's Visible property is
            ' not changed.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property LayoutFileNameandPath_Contacts() As String
        Get
            Return _LayoutFileNameandPath_Contacts
        End Get
        Set(ByVal value As String)
            _LayoutFileNameandPath_Contacts = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property LayoutFileNameandPath_Companies() As String
        Get
            Return _LayoutFileNameandPath_Companies
        End Get
        Set(ByVal value As String)
            _LayoutFileNameandPath_Companies = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property LayoutFileNameandPath_Opportunities() As String
        Get
            Return _LayoutFileNameandPath_Opportunities
        End Get
        Set(ByVal value As String)
            _LayoutFileNameandPath_Opportunities = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property LayoutFileNameandPath_Groups() As String
        Get
            Return _LayoutFileNameandPath_Groups
        End Get
        Set(ByVal value As String)
            _LayoutFileNameandPath_Groups = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property LayoutFileNameandPath_Users() As String
        Get
            Return _LayoutFileNameandPath_Users
        End Get
        Set(ByVal value As String)
            _LayoutFileNameandPath_Users = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property LayoutFileNameandPath_UsersContacts() As String
        Get
            Return _LayoutFileNameandPath_UsersContacts
        End Get
        Set(ByVal value As String)
            _LayoutFileNameandPath_UsersContacts = value
        End Set
    End Property
#End Region

#Region "Layout PROPERTIES"
    ''' <summary>
    ''' Set and Get the _tooltip property
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "Custom PROPERTIES"

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Hide the Contacts Tab ")> _
    Public Property ACTDisplayContacts() As Boolean
        Get
            Return _ACTDisplayContacts
        End Get
        Set(value As Boolean)
            _ACTDisplayContacts = value
            ' TabVisible only hides or shows the page. When the page is shown and no tab is
            ' selected yet, it becomes the selected tab; failures are ignored.
            UiTPContacts.TabVisible = value
            If value = True Then
                If uiTabControlGallanex1.SelectedTab Is Nothing = True Then
                    Try
                        uiTabControlGallanex1.SelectedTab = UiTPContacts
                    Catch ex As Exception
                    End Try
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Hide the Company Tab")> _
    Public Property ACTDisplayCompanies() As Boolean
        Get
            Return _ACTDisplayCompanies
        End Get
        Set(value As Boolean)
            _ACTDisplayCompanies = value
            UiTPCompanies.TabVisible = value
            If value = True Then
                If uiTabControlGallanex1.SelectedTab Is Nothing = True Then
                    Try
                        uiTabControlGallanex1.SelectedTab = UiTPCompanies
                    Catch ex As Exception
                    End Try
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Hide the Group Tab ")> _
    Public Property ACTDisplayGroups() As Boolean
        Get
            Return _ACTDisplayGroups
        End Get
        Set(value As Boolean)
            _ACTDisplayGroups = value
            UiTPGroups.TabVisible = value
            If value = True Then
                If uiTabControlGallanex1.SelectedTab Is Nothing = True Then
                    Try
                        uiTabControlGallanex1.SelectedTab = UiTPGroups
                    Catch ex As Exception
                    End Try
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Hide the Users Tab ")> _
    Public Property ACTDisplayUsers() As Boolean
        Get
            Return _ACTDisplayUsers
        End Get
        Set(value As Boolean)
            _ACTDisplayUsers = value
            UiTPUsers.TabVisible = value
        End Set
    End Property
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Hide the Users/Contacts Tab ")> _
    Public Property ACTDisplayUsersContacts() As Boolean
        Get
            Return _ACTDisplayUsersContacts
        End Get
        Set(value As Boolean)
            _ACTDisplayUsersContacts = value
            UiTPUsersContacts.TabVisible = value
        End Set
    End Property


    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Hide the Opportunity Tab ")> _
    Public Property ACTDisplayOpportunities() As Boolean
        Get
            Return _ACTDisplayOpportunities
        End Get
        Set(value As Boolean)
            _ACTDisplayOpportunities = value
            UiTPOpportunities.TabVisible = value
            If value = True Then
                If uiTabControlGallanex1.SelectedTab Is Nothing = True Then
                    Try
                        uiTabControlGallanex1.SelectedTab = UiTPOpportunities
                    Catch ex As Exception
                    End Try
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Show/Hide the [Select] button")> _
    Public Property ACTShowSelectButton() As Boolean
        Get
            Return _ACTShowSelectButton
        End Get
        Set(value As Boolean)
            _ACTShowSelectButton = value
            uibtnContactsAdd.Visible = _ACTShowSelectButton
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTTabModeUsersStyleConverter))> _
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Set the Tab Mode ")> _
    Public Property ACTUsersStyle() As String
        Get
            Return _ACTUsersStyle
        End Get
        Set(value As String)
            _ACTUsersStyle = value
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTTabModeUsersListStyleConverter))> _
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Contact or Users style columns ")> _
    Public Property ACTUsersColumns() As String
        Get
            Return _ACTUsersColumns
        End Get
        Set(value As String)
            _ACTUsersColumns = value
            ' "UserList" selects the Users tab and any other value selects the UsersContacts tab,
            ' but only when no tab is selected yet.
            If value = "UserList" Then
                If uiTabControlGallanex1.SelectedTab Is Nothing = True Then
                    Try
                        uiTabControlGallanex1.SelectedTab = UiTPUsers
                    Catch ex As Exception
                    End Try
                End If
            Else
                If uiTabControlGallanex1.SelectedTab Is Nothing = True Then
                    Try
                        uiTabControlGallanex1.SelectedTab = UiTPUsersContacts
                    Catch ex As Exception
                    End Try
                End If
            End If
        End Set
    End Property


    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Open the picker form with no contacts selected. ( Contact picker only.)")> _
    Public Property OpenPickerEmpty As Boolean
        Get
            Return _OpenPickerEmpty
        End Get
        Set(value As Boolean)
            _OpenPickerEmpty = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Open the picker form displaying only contacts attached to the current companies attached.")> _
    Public Property OpenPickerCompanyContacts As Boolean
        Get
            Return _OpenPickerCompanyContacts
        End Get
        Set(value As Boolean)
            _OpenPickerCompanyContacts = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' TabIndex 999 with TabStop False keeps the control out of the form's tab order. The select
    ''' button is brought to the front of the z-order.
    ''' </summary>
    Public Sub New()
        ' Visual Basic runs the base constructor before this body; the button is an inherited
        ' member.
        uibtnContactsAdd.BringToFront()

        ' This constructor subscribes to no host events and loads no layouts. In bound mode, those
        ' steps come from the EntityBindingSource and EntityManager assignments.
        Me.TabIndex = 999
        Me.TabStop = False
    End Sub

    ''' <summary>
    ''' HostApplication and HostFramework are assigned first because the handlers, the preferences
    ''' and RefreshOpp all read them. AttachedToOpp is set before LoadLayouFiles so that the layout
    ''' names resolve to the Opportunity folder.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ApplicationMode As ApplicationMode)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ApplicationMode = ApplicationMode
        uibtnContactsAdd.BringToFront()

        Me.TabIndex = 999
        Me.TabStop = False
        ' When no tab is selected yet, the first of these setters makes Contacts the selected tab.
        ' The later setters then find a selection and only toggle visibility.
        ACTDisplayContacts = True
        ACTDisplayCompanies = True
        ACTDisplayGroups = True
        ' These are the opportunity-mode defaults: the opportunities and users tabs are hidden.
        ACTDisplayOpportunities = False
        ACTDisplayUsers = False
        ACTDisplayUsersContacts = False
        AttachedToOpp = True

        Try
            ' Each step has its own Try, so a failure in one is logged and the next step still
            ' runs.
            AddHostAppplicationHandlers()
        Catch ex As Exception
            LogError.Write(ex, "New:AttachToList:AddHostAppplicationHandlers")
        End Try

        Try
            ' LoadLayouFiles reads PreferencesNetwork, which needs the HostFramework assigned
            ' above.
            LoadLayouFiles()
        Catch ex As Exception
            LogError.Write(ex, "New:AttachToList:LoadLayouFiles")
        End Try
        Try
            ' This fills the grids at once for the opportunity that is already current. Later
            ' changes arrive through CurrentOpportunityChanged and the view-change handler.
            RefreshOpp()
        Catch ex As Exception
            LogError.Write(ex, "New:AttachToList:RefreshOpp")
        End Try

    End Sub

    ''' <summary>
    ''' Layouts are saved whenever the control validates. Errors are ignored, so a failed save never
    ''' cancels validation.
    ''' </summary>
    Public Sub MyBase_Validating() Handles Me.Validating
        Try
            Savelayouts()
        Catch ex As Exception
        End Try
    End Sub

#Region "Tabs"
    Private Sub TabControlGallanex1_SelectedTabChanged(sender As Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles uiTabControlGallanex1.SelectedTabChanged
        ' This keeps the button caption matched to the tab the user has just moved to.
        UpdateSelectButtonText()
    End Sub

    ''' <summary>
    ''' When no tab is selected the code throws and the error is ignored. The UsersContacts tab has
    ''' no case, so the button keeps its previous text.
    ''' </summary>
    Private Sub UpdateSelectButtonText()
        Try
            Select Case uiTabControlGallanex1.SelectedTab.Name
                Case UiTPContacts.Name
                    uibtnContactsAdd.Text = "Select " + _ACTEntityContactText
                Case UiTPCompanies.Name
                    uibtnContactsAdd.Text = "Select " + _ACTEntityCompanyText
                Case UiTPGroups.Name
                    uibtnContactsAdd.Text = "Select " + _ACTEntityGroupText
                Case UiTPOpportunities.Name
                    uibtnContactsAdd.Text = "Select " + _ACTEntityOpportunityText
                Case UiTPUsers.Name
                    ' The Users caption is fixed text; the other cases use the entity texts loaded
                    ' with EntityManager.
                    uibtnContactsAdd.Text = "Select Users"
            End Select
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "PICKERS"
    ''' <summary>
    ''' There are two modes. With EntityBindingSource set, the links of the bound record change;
    ''' without it, the links of the host's current opportunity change. In bound mode, a Nothing
    ''' result from a picker leaves the links unchanged, an empty list clears them, and any other
    ''' list replaces them.
    ''' </summary>
    Private Sub uiBtnContacts_click(sender As Object, e As EventArgs) Handles uibtnContactsAdd.Click
        Try
            ' With a binding source, the current bound record is edited; without one, the host's
            ' current opportunity is edited. When no tab is selected, the Select Case throws and
            ' the outer Catch logs it.
            If EntityBindingSource IsNot Nothing Then
                Select Case uiTabControlGallanex1.SelectedTab.Name
                    Case UiTPContacts.Name
                        ' EntityBindingSource.Current must hold a CustomSubEntityGallanex in every
                        ' branch; anything else makes the cast throw, and the error is logged.
                        Dim AttachedContactList As ContactList
                        ' The extended picker is used only when the network preference is exactly
                        ' "TRUE".
                        AttachedContactList = CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityContactText, IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), _OpenPickerEmpty, _OpenPickerCompanyContacts, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime)
                        If AttachedContactList IsNot Nothing Then
                            If AttachedContactList.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearContacts()
                            Else
                                ' Current is typed Object, so SetContacts is resolved at run time
                                ' against whatever object the binding source holds.
                                EntityBindingSource.Current.SetContacts(AttachedContactList)
                            End If
                            ' The refresh is called directly so the grids show the new links at
                            ' once.
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPCompanies.Name
                        Dim AttachedCompanyList As CompanyList
                        ' The company, group and opportunity pickers take only the framework, the
                        ' record and the tab text; they receive none of the contact picker's
                        ' options.
                        AttachedCompanyList = CustomSubEntity.GetCompaniesFromPicker(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityCompanyText)
                        If AttachedCompanyList IsNot Nothing Then
                            If AttachedCompanyList.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearCompanies()
                            Else
                                EntityBindingSource.Current.SetCompanies(AttachedCompanyList)
                            End If
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPGroups.Name
                        Dim AttachedGroupList As GroupList
                        AttachedGroupList = CustomSubEntity.GetGroupsFromPicker(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityGroupText)
                        If AttachedGroupList IsNot Nothing Then
                            If AttachedGroupList.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearGroups()
                            Else
                                EntityBindingSource.Current.SetGroups(AttachedGroupList)
                            End If
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPOpportunities.Name
                        Dim AttachedOpportunityList As OpportunityList
                        AttachedOpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityOpportunityText)
                        If AttachedOpportunityList IsNot Nothing Then
                            If AttachedOpportunityList.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearOpportunities()
                            Else
                                EntityBindingSource.Current.SetOpportunities(AttachedOpportunityList)
                            End If
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPUsers.Name
                        ' No refresh follows the users picker on either path.
                        Users.GetUsers(HostFramework, AttachedUserList, "Users")
                        Exit Sub
                End Select
            Else
                Select Case uiTabControlGallanex1.SelectedTab.Name
                    Case UiTPContacts.Name
                        ' The last-name and first-name descriptors feed the sort criteria, so the
                        ' picker lists the current contacts by last name, then first name.
                        Dim oContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
                        Dim oContactFieldDescriptor2 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
                        Dim oSortCriteria() As Act.Shared.Collections.SortCriteria = { _
                               New Act.Shared.Collections.SortCriteria(oContactFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending),
                               New Act.Shared.Collections.SortCriteria(oContactFieldDescriptor2, System.ComponentModel.ListSortDirection.Ascending)
                           }
                        ' The opportunity is updated before its contacts are read into the picker.
                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                        ' The picker is given the opportunity's current contacts in that sorted
                        ' order.
                        Dim oFormPicker As New Act.UI.Contacts.ContactPickerDialog(HostApplication, Nothing, HostApplication.ApplicationState.CurrentOpportunity.GetContacts(oSortCriteria))
                        AddHandler oFormPicker.Activated, AddressOf oformPicker_Activated
                        ' The loops below run however the dialog closes, and they work from
                        ' whatever SelectedContacts holds at that point.
                        oFormPicker.ShowDialog()
                        RemoveHandler oFormPicker.Activated, AddressOf oformPicker_Activated

                        ' Every current contact link is removed and then each picked contact is
                        ' added, one call per ID. The opportunity ends up linked to exactly the
                        ' picked contacts.
                        For Each oContact As Act.Framework.Contacts.Contact In HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
                            HostApplication.ApplicationState.CurrentOpportunity.UpdateContacts(Nothing, New Guid() {oContact.ID})
                        Next
                        For Each oContact As Act.Framework.Contacts.Contact In oFormPicker.SelectedContacts
                            HostApplication.ApplicationState.CurrentOpportunity.UpdateContacts(New Guid() {oContact.ID}, Nothing)
                        Next
                        ' The picker is disposed only after SelectedContacts has been read by the
                        ' loop above.
                        oFormPicker.Dispose()
                        RefreshOpp()
                    Case UiTPCompanies.Name
                        Dim oCompanyList As CompanyList
                        ' The helper runs the company selection for the current opportunity and
                        ' returns the companies that should end up linked.
                        oCompanyList = Opportunities.AddAssociatesCompaniesToOpportunity(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity)
                        ' Companies and groups follow the same pattern: all links are removed,
                        ' then the list returned by the helper is linked.
                        For Each oCompany As Act.Framework.Companies.Company In HostApplication.ApplicationState.CurrentOpportunity.GetCompanies(Nothing)
                            HostApplication.ApplicationState.CurrentOpportunity.UpdateCompanies(Nothing, New Guid() {oCompany.ID})
                        Next
                        For Each oCompany As Act.Framework.Companies.Company In oCompanyList
                            HostApplication.ApplicationState.CurrentOpportunity.UpdateCompanies(New Guid() {oCompany.ID}, Nothing)
                        Next
                        RefreshOpp()
                    Case UiTPGroups.Name
                        Dim oGroupList As GroupList
                        ' Group selection works the same way through its own helper, and the
                        ' result replaces all current group links.
                        oGroupList = Opportunities.AddAssociatesGroupsToOpportunity(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity)
                        For Each oGroup As Act.Framework.Groups.Group In HostApplication.ApplicationState.CurrentOpportunity.GetGroups(Nothing)
                            HostApplication.ApplicationState.CurrentOpportunity.UpdateGroups(Nothing, New Guid() {oGroup.ID})
                        Next
                        For Each oGroup As Act.Framework.Groups.Group In oGroupList
                            HostApplication.ApplicationState.CurrentOpportunity.UpdateGroups(New Guid() {oGroup.ID}, Nothing)
                        Next
                        RefreshOpp()
                    ' The Opportunities tab does nothing in opportunity mode.
                    Case UiTPOpportunities.Name

                    Case UiTPUsers.Name
                        Users.GetUsers(HostFramework, AttachedUserList, "Users")
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            ' This log tag names the contact handler for every tab and for both modes.
            LogError.Write(ex, "txtContact_ButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' The contacts branch attaches this to the picker's Activated event only while ShowDialog
    ''' runs.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(sender As Object, e As EventArgs)
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' This handles CurrentItemChanged of the binding source, and the pickers also call it directly
    ''' after links change. sender and e are ignored.
    ''' </summary>
    Private Sub EntityChanged(sender As Object, e As EventArgs)
        RefreshUI()
    End Sub

    ''' <summary>
    ''' This is the bound-mode refresh, driven by the current item of EntityBindingSource. It
    ''' returns quietly when there is no binding source or no current item, and any other error is
    ''' logged.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            If EntityBindingSource Is Nothing Then Return
            If EntityBindingSource.Current Is Nothing Then Return

            ' Every list comes from the current bound record's links and is fetched again on every
            ' refresh.
            Dim oAttachedGroupList As GroupList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Nothing)
            Dim oAttachedCompanyList As CompanyList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Nothing)
            ' The users grid is bound to all framework users, not only the attached ones;
            ' LoadingRow marks which ones are attached.
            Dim oAttachedUserList1() As Act.Framework.Users.User = HostFramework.Users.Users
            Dim oAttachedOpportunityList As OpportunityList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(Nothing)
            ' Contacts and users arrive together in this one list, and the style test below
            ' decides how they are separated.
            AttachedContactAndUserList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing)

            ' This is an exact, case-sensitive comparison. In this style users stay in the
            ' contacts list and the Users tab page is removed for good. Any other style splits the
            ' fetched list into users and non-users.
            If _ACTUsersStyle = "Display Users With Contacts" Then
                uiTabControlGallanex1.TabPages.Remove(UiTPUsers)
                AttachedContactList = AttachedContactAndUserList
            Else
                If AttachedContactAndUserList IsNot Nothing Then
                    AttachedUserList = Users.GetUserListRemoveContacts(HostApplication, HostFramework, AttachedContactAndUserList)
                    AttachedContactList = Contacts.GetContactListRemoveUsers(HostFramework, AttachedContactAndUserList)
                End If
            End If

            ' Each list receives every framework field descriptor of its entity type before
            ' SetDataBinding, so the descriptors are already on the list when the grid reads it.
            If AttachedContactList IsNot Nothing Then
                For Each oFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                    AttachedContactList.FieldDescriptors.Add(oFD)
                Next
            End If
            If AttachedUserList IsNot Nothing Then
                For Each oFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                    AttachedUserList.FieldDescriptors.Add(oFD)
                Next
            End If
            If oAttachedCompanyList IsNot Nothing Then
                For Each oFD As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                    oAttachedCompanyList.FieldDescriptors.Add(oFD)
                Next
            End If
            If oAttachedGroupList IsNot Nothing Then
                For Each oFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                    oAttachedGroupList.FieldDescriptors.Add(oFD)
                Next
            End If
            If oAttachedOpportunityList IsNot Nothing Then
                For Each oFD As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetMutableEntityFieldDescriptors
                    oAttachedOpportunityList.FieldDescriptors.Add(oFD)
                Next
            End If

            ' Each grid is rebound to the newly fetched list on every refresh, even when that list
            ' is Nothing.
            GridEX_Contacts.SetDataBinding(AttachedContactList, "")
            GridEX_Companies.SetDataBinding(oAttachedCompanyList, "")
            GridEX_Groups.SetDataBinding(oAttachedGroupList, "")
            GridEX_opps.SetDataBinding(oAttachedOpportunityList, "")
            ' The users grid shows every framework user, so its row count is the total number of
            ' users, not the number attached.
            GridEX_Users.SetDataBinding(oAttachedUserList1, "")
            ' The users-with-contacts grid shows only the attached users split off above.
            GridEX_UsersContacts.SetDataBinding(AttachedUserList, "")

            ' RetrieveStructure runs only when the grid has no root table yet, so a layout loaded
            ' from file is not replaced.
            If GridEX_Contacts.RootTable Is Nothing Then GridEX_Contacts.RetrieveStructure()
            If GridEX_Companies.RootTable Is Nothing Then GridEX_Companies.RetrieveStructure()
            If GridEX_Groups.RootTable Is Nothing Then GridEX_Groups.RetrieveStructure()
            If GridEX_Users.RootTable Is Nothing Then GridEX_Users.RetrieveStructure()
            If GridEX_UsersContacts.RootTable Is Nothing Then GridEX_UsersContacts.RetrieveStructure()
            If GridEX_opps.RootTable Is Nothing Then GridEX_opps.RetrieveStructure()

            ' With no items, the caption is the name padded to 20 characters. With items, the name
            ' is padded to 13 and followed by the count; for example, Contacts with 7 gives
            ' "Contacts     [ 7  ]   ". Counts over 99 or names longer than 13 characters make the
            ' caption longer.
            UiTPContacts.Text = _ACTEntityContactText.PadRight(20)
            If AttachedContactList IsNot Nothing Then
                ' Count = 0 = False reads as Count <> 0.
                If AttachedContactList.Count = 0 = False Then
                    UiTPContacts.Text = _ACTEntityContactText.PadRight(13) + "[ " + (AttachedContactList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(20)
            If oAttachedCompanyList IsNot Nothing Then
                If oAttachedCompanyList.Count = 0 = False Then
                    UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(13) + "[ " + (oAttachedCompanyList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            UiTPGroups.Text = _ACTEntityGroupText.PadRight(20)
            If oAttachedGroupList IsNot Nothing Then
                If oAttachedGroupList.Count = 0 = False Then
                    UiTPGroups.Text = _ACTEntityGroupText.PadRight(13) + "[ " + (oAttachedGroupList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(20)
            If oAttachedOpportunityList IsNot Nothing Then
                If oAttachedOpportunityList.Count = 0 = False Then
                    UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(13) + "[ " + (oAttachedOpportunityList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            ' The Users caption uses a fixed label instead of a preference text. When users are
            ' attached, it takes the same bracketed count format as the other tabs.
            UiTPUsers.Text = "Users                 "
            If AttachedUserList IsNot Nothing Then
                If AttachedUserList.Count = 0 = False Then
                    UiTPUsers.Text = "Users        [ " + (AttachedUserList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            ' EmptyRows is on only when the list has items; a list that is Nothing or empty turns
            ' it off.
            If AttachedContactList Is Nothing Then
                GridEX_Contacts.EmptyRows = False
            Else
                GridEX_Contacts.EmptyRows = CBool(IIf(AttachedContactList.Count > 0, True, False))
            End If

            If oAttachedCompanyList Is Nothing Then
                GridEX_Companies.EmptyRows = False
            Else
                GridEX_Companies.EmptyRows = CBool(IIf(oAttachedCompanyList.Count > 0, True, False))
            End If

            If oAttachedGroupList Is Nothing Then
                GridEX_Groups.EmptyRows = False
            Else
                GridEX_Groups.EmptyRows = CBool(IIf(oAttachedGroupList.Count > 0, True, False))
            End If

            If oAttachedOpportunityList Is Nothing Then
                GridEX_opps.EmptyRows = False
            Else
                GridEX_opps.EmptyRows = CBool(IIf(oAttachedOpportunityList.Count > 0, True, False))
            End If

            If oAttachedUserList1 Is Nothing Then
                GridEX_Users.EmptyRows = False
            Else
                ' The users source is an array, so Length is tested instead of Count.
                GridEX_Users.EmptyRows = CBool(IIf(oAttachedUserList1.Length > 0, True, False))
            End If

            If AttachedUserList Is Nothing Then
                GridEX_UsersContacts.EmptyRows = False
            Else
                GridEX_UsersContacts.EmptyRows = CBool(IIf(AttachedUserList.Count > 0, True, False))
            End If
        Catch ex As Exception
            ' One Try covers the whole refresh, so any failure leaves the grids and captions after
            ' the failing step in their previous state.
            LogError.Write(ex, "AttachedToList:RefreshUI")
        End Try
    End Sub


    ''' <summary>
    ''' This is the opportunity-mode refresh, and it returns at once when no opportunity is current.
    ''' Unlike RefreshUI, it leaves the opportunities grid and the users grid bound as they were.
    ''' </summary>
    Private Sub RefreshOpp()
        Try
            ' A missing HostApplication throws here, and the Catch below logs it.
            If HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then Return

            Dim oAttachedContactList As ContactList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
            Dim oAttachedGroupList As GroupList = HostApplication.ApplicationState.CurrentOpportunity.GetGroups(Nothing)
            Dim oAttachedCompanyList As CompanyList = HostApplication.ApplicationState.CurrentOpportunity.GetCompanies(Nothing)

            ' The style split and the contacts grid work from this list, just as in RefreshUI.
            AttachedContactAndUserList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)

            ' The style rule matches RefreshUI, so under the default style the Users tab page is
            ' removed for good in opportunity mode too.
            If _ACTUsersStyle = "Display Users With Contacts" Then
                uiTabControlGallanex1.TabPages.Remove(UiTPUsers)
                AttachedContactList = AttachedContactAndUserList
            Else
                If AttachedContactAndUserList IsNot Nothing Then
                    AttachedUserList = Users.GetUserListRemoveContacts(HostApplication, HostFramework, AttachedContactAndUserList)
                    AttachedContactList = Contacts.GetContactListRemoveUsers(HostFramework, AttachedContactAndUserList)
                End If
            End If

            If AttachedContactList IsNot Nothing Then
                For Each oFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                    AttachedContactList.FieldDescriptors.Add(oFD)
                Next
            End If
            If AttachedUserList IsNot Nothing Then
                For Each oFD As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                    AttachedUserList.FieldDescriptors.Add(oFD)
                Next
            End If
            If oAttachedCompanyList IsNot Nothing Then
                For Each oFD As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                    oAttachedCompanyList.FieldDescriptors.Add(oFD)
                Next
            End If
            If oAttachedGroupList IsNot Nothing Then
                For Each oFD As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                    oAttachedGroupList.FieldDescriptors.Add(oFD)
                Next
            End If

            GridEX_Contacts.SetDataBinding(AttachedContactList, "")
            GridEX_Companies.SetDataBinding(oAttachedCompanyList, "")
            GridEX_Groups.SetDataBinding(oAttachedGroupList, "")
            GridEX_UsersContacts.SetDataBinding(AttachedUserList, "")

            If GridEX_Contacts.RootTable Is Nothing Then GridEX_Contacts.RetrieveStructure()
            If GridEX_Companies.RootTable Is Nothing Then GridEX_Companies.RetrieveStructure()
            If GridEX_Groups.RootTable Is Nothing Then GridEX_Groups.RetrieveStructure()
            ' RetrieveStructure still runs for the users and opportunities grids when they have no
            ' root table, even though they are not rebound here.
            If GridEX_Users.RootTable Is Nothing Then GridEX_Users.RetrieveStructure()
            If GridEX_UsersContacts.RootTable Is Nothing Then GridEX_UsersContacts.RetrieveStructure()
            If GridEX_opps.RootTable Is Nothing Then GridEX_opps.RetrieveStructure()

            UiTPContacts.Text = _ACTEntityContactText.PadRight(20)
            If AttachedContactList IsNot Nothing Then
                If AttachedContactList.Count = 0 = False Then
                    UiTPContacts.Text = _ACTEntityContactText.PadRight(13) + "[ " + (AttachedContactList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(20)
            If oAttachedCompanyList IsNot Nothing Then
                If oAttachedCompanyList.Count = 0 = False Then
                    UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(13) + "[ " + (oAttachedCompanyList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            UiTPGroups.Text = _ACTEntityGroupText.PadRight(20)
            If oAttachedGroupList IsNot Nothing Then
                If oAttachedGroupList.Count = 0 = False Then
                    UiTPGroups.Text = _ACTEntityGroupText.PadRight(13) + "[ " + (oAttachedGroupList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If


            UiTPUsers.Text = "Users                 "
            If AttachedUserList IsNot Nothing Then
                If AttachedUserList.Count = 0 = False Then
                    UiTPUsers.Text = "Users        [ " + (AttachedUserList.Count.ToString("d")).PadRight(2, " "c) + " ]   "
                End If
            End If

            If AttachedContactList Is Nothing Then
                GridEX_Contacts.EmptyRows = False
            Else
                GridEX_Contacts.EmptyRows = CBool(IIf(AttachedContactList.Count > 0, True, False))
            End If

            If oAttachedCompanyList Is Nothing Then
                GridEX_Companies.EmptyRows = False
            Else
                GridEX_Companies.EmptyRows = CBool(IIf(oAttachedCompanyList.Count > 0, True, False))
            End If

            If oAttachedGroupList Is Nothing Then
                GridEX_Groups.EmptyRows = False
            Else
                GridEX_Groups.EmptyRows = CBool(IIf(oAttachedGroupList.Count > 0, True, False))
            End If

            If AttachedUserList Is Nothing Then
                GridEX_UsersContacts.EmptyRows = False
            Else
                GridEX_UsersContacts.EmptyRows = CBool(IIf(AttachedUserList.Count > 0, True, False))
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachedToList:RefreshOpp")
        End Try
    End Sub
#End Region

#Region "USERS"
    ''' <summary>
    ''' The users grid lists every framework user as a User object. Users attached to the record are
    ''' shown unchecked on gray, and all others are checked. When AttachedUserList is Nothing, rows
    ''' keep their default check state. Each row scans the whole attached list.
    ''' </summary>
    Private Sub GridEX_Users_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Users.LoadingRow
        Try
            ' Group, total and other non-record rows are skipped; only record rows get a check
            ' state.
            If e.Row.RowType = RowType.Record Then
                If AttachedUserList IsNot Nothing Then
                    ' Rows of this grid must hold User objects; anything else throws and is
                    ' logged.
                    Dim oid As Guid = CType(e.Row.DataRow, Act.Framework.Users.User).ID
                    Dim bfound As Boolean = False
                    ' A row counts as attached when its User.ID equals the ID of any Contact in
                    ' AttachedUserList. For example, with three framework users of whom one is
                    ' attached, one row is unchecked on gray and two rows are checked.
                    For Each ou As Contact In AttachedUserList
                        If ou.ID = oid Then
                            bfound = True
                            Exit For
                        End If
                    Next
                    If bfound = True Then
                        e.Row.CheckState = RowCheckState.Unchecked
                        ' Each attached row gets its own new format style object.
                        Dim os As New GridEXFormatStyle
                        os.BackColor = Color.LightGray
                        e.Row.RowStyle = os
                    Else
                        e.Row.CheckState = RowCheckState.Checked
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Users_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' This grid is bound to AttachedUserList, so every record row is found in it and is shown
    ''' unchecked on a light gray background.
    ''' </summary>
    Private Sub GridEX_UsersContacts_LoadingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_UsersContacts.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                If AttachedUserList IsNot Nothing Then
                    ' The rows here are Contacts, the element type of AttachedUserList.
                    Dim oid As Guid = CType(e.Row.DataRow, Contact).ID
                    Dim bfound As Boolean = False
                    For Each ou As Contact In AttachedUserList
                        If ou.ID = oid Then
                            bfound = True
                            Exit For
                        End If
                    Next
                    If bfound = True Then
                        e.Row.CheckState = RowCheckState.Unchecked
                        Dim os As New GridEXFormatStyle
                        os.BackColor = Color.LightGray
                        e.Row.RowStyle = os
                    Else
                        e.Row.CheckState = RowCheckState.Checked
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Users_LoadingRow")
        End Try
    End Sub
#End Region

#Region "GRIDEXThingsToWork"
    ''' <summary>
    ''' This handles links in all six grids, and sender is late-bound. The text is tried in order:
    ''' web address (contains WWW and parses as http or https), e-mail address (contains @),
    ''' existing file, existing folder. Anything else opens the clicked record in the host.
    ''' </summary>
    Private Sub GridEX1_LinkClicked(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_opps.LinkClicked, GridEX_Users.LinkClicked, GridEX_Contacts.LinkClicked, GridEX_Companies.LinkClicked, GridEX_UsersContacts.LinkClicked, GridEX_Groups.LinkClicked
        Try
            ' sender is late-bound: the current row's DataRow is asked, through Fields with the
            ' current column's data member, for the clicked value, which becomes a String. An
            ' empty value passes none of the tests below, so the clicked record is opened.
            Dim sLinkText As String = sender.GetRow(sender.row).datarow.Fields(sender.currentcolumn.datamember.ToString, True)
            If sLinkText Is Nothing = True Then Exit Sub
            Dim oWebUri As System.Uri = Nothing
            ' The WWW test is case-insensitive through ToUpper. Text without WWW never counts as a
            ' web link even if it parses as one, and text with WWW that fails TryGetWebUri moves
            ' on to the e-mail test.
            If sLinkText.ToUpper.IndexOf("WWW") = -1 = False AndAlso TryGetWebUri(sLinkText, oWebUri) Then                 'This is a web link so use the browser to route and open
                System.Diagnostics.Process.Start(oWebUri.AbsoluteUri)
            ElseIf sLinkText.IndexOf("@") = -1 = False Then                                                                 'This is an email address so use email to route and open
                If AttachedToOpp = True Then
                    ' In opportunity mode, the mailto link carries the opportunity name as its
                    ' subject.
                    sLinkText = "mailto:" + sLinkText + "?Subject=" + System.Uri.EscapeDataString(If(HostApplication.ApplicationState.CurrentOpportunity.Name, String.Empty))
                    ' The mailto text is handed to the shell, which opens the default mail
                    ' handler.
                    System.Diagnostics.Process.Start(sLinkText)
                Else
                    If ACTEnvironment.CanEmail = True Then                                                                  'If email is available use the ACT send email capability
                        Dim oact As CustomSubEntityGallanex = Nothing
                        Dim bcontact As Boolean = True
                        Dim tocontact As Contact = Nothing
                        ' The recipient is the Contact on the clicked row; rows of other types
                        ' open a mailto link instead.
                        If TypeOf sender.GetRow(sender.row).datarow Is Contact Then
                            ' The contact is fetched again by ID through the framework and handed
                            ' to the host's e-mail manager as a one-item list.
                            tocontact = Contacts.GetContactByGuid(HostFramework, CType(sender.GetRow(sender.row).datarow, Contact).ID)
                            HostApplication.UIEmailManager.CreateEmailForContactList(HostFramework.Contacts.GetContactAsContactList(tocontact))
                        Else
                            System.Diagnostics.Process.Start("mailto:" + sLinkText)
                        End If
                    Else
                        ' Without the host e-mail capability, the address goes to the shell as a
                        ' plain mailto link with no subject.
                        sLinkText = "mailto:" + sLinkText
                        System.Diagnostics.Process.Start(sLinkText)
                    End If
                End If
            Else                                                                                                            'If not a web link or email address it is a path or a file, if a path open the directory
                If System.IO.File.Exists(sLinkText) = True Then                                                             'if it is a file open it with its associated application
                    System.Diagnostics.Process.Start(sLinkText)
                ElseIf System.IO.Directory.Exists(sLinkText) = True Then
                    System.Diagnostics.Process.Start(sLinkText)
                Else
                    If EntityBindingSource IsNot Nothing Then
                        ' The bound record is updated before the host shows another record.
                        EntityBindingSource.Current.update()
                    End If
                    ' Rows of any type not listed here open nothing.
                    If TypeOf sender.GetRow(sender.row).datarow Is Contact Then
                        ACTAPPFunctions.ShowContact(HostApplication, sender.GetRow(sender.row).datarow)
                    ElseIf TypeOf sender.GetRow(sender.row).datarow Is Company Then
                        ACTAPPFunctions.ShowCompany(HostApplication, sender.GetRow(sender.row).datarow)
                    ElseIf TypeOf sender.GetRow(sender.row).datarow Is [Group] Then
                        ACTAPPFunctions.ShowGroup(HostApplication, sender.GetRow(sender.row).datarow)
                    ElseIf TypeOf sender.GetRow(sender.row).datarow Is Opportunity Then
                        ACTAPPFunctions.ShowOpportunity(HostApplication, sender.GetRow(sender.row).datarow)
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LinkClicked")
        End Try
    End Sub

    Private Shared Function TryGetWebUri(ByVal sText As String, ByRef oUri As System.Uri) As Boolean
        Dim sCandidate As String = sText.Trim
        If Not System.Uri.TryCreate(sCandidate, UriKind.Absolute, oUri) OrElse (oUri.Scheme <> System.Uri.UriSchemeHttp AndAlso oUri.Scheme <> System.Uri.UriSchemeHttps) Then
            If Not System.Uri.TryCreate("http://" + sCandidate, UriKind.Absolute, oUri) Then Return False
        End If
        Return (oUri.Scheme = System.Uri.UriSchemeHttp OrElse oUri.Scheme = System.Uri.UriSchemeHttps) AndAlso oUri.Host.Length > 0
    End Function

    Private Sub UiContextMenu1_CommandClick(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu1.CommandClick
        ' Command keys not listed here are ignored.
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
    ''' This always previews the contacts grid, whichever tab is selected.
    ''' </summary>
    Public Sub OpenPrintPreview()
        Try
            GridExFunctions.PrintPreview(Me.ParentForm, GridEX_Contacts, PreferencesEntity, HostFramework.CurrentDatabase)
        Catch ex As Exception
            LogError.Write(ex, "OpenPrintPreview")
        End Try
    End Sub

    Public Sub OpenSort()
        Try
            Dim grid As Janus.Windows.GridEX.GridEX = Nothing
            ' The grid follows the selected tab. The UsersContacts tab, and any other tab without
            ' a case, falls back to the contacts grid; the same mapping is used by the other menu
            ' commands.
            Select Case uiTabControlGallanex1.SelectedTab.Name
                Case UiTPCompanies.Name
                    grid = GridEX_Companies
                Case UiTPContacts.Name
                    grid = GridEX_Contacts
                Case UiTPGroups.Name
                    grid = GridEX_Groups
                Case UiTPOpportunities.Name
                    grid = GridEX_opps
                Case UiTPUsers.Name
                    grid = GridEX_Users
                Case Else
                    grid = GridEX_Contacts
            End Select
            Dim f As New frmSort(ACTData.ACTTableName.TBL_CUSTOM, False, Nothing)
            ' Sort keys are replaced, not merged (the built frmSort sets them itself on OK).
            If f.ShowDialog(grid, Me.ParentForm) = Windows.Forms.DialogResult.OK Then
                ' Refetch reloads the rows under the new sort and Refresh repaints; neither runs
                ' when the dialog is cancelled.
                grid.Refetch()
                grid.Refresh()
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenSort")
        End Try
    End Sub

    Public Sub OpenGroupBy()
        Try
            Dim grid As Janus.Windows.GridEX.GridEX = Nothing
            Select Case uiTabControlGallanex1.SelectedTab.Name
                Case UiTPCompanies.Name
                    grid = GridEX_Companies
                Case UiTPContacts.Name
                    grid = GridEX_Contacts
                Case UiTPGroups.Name
                    grid = GridEX_Groups
                Case UiTPOpportunities.Name
                    grid = GridEX_opps
                Case UiTPUsers.Name
                    grid = GridEX_Users
                Case Else
                    grid = GridEX_Contacts
            End Select
            Dim f As New GridEx.frmGroupBy(grid)
            ' Abort clears all grouping, OK replaces it with the chosen groups, and Cancel leaves
            ' it unchanged.
            Select Case f.ShowDialog()
                Case Windows.Forms.DialogResult.Abort
                    grid.RootTable.Groups.Clear()
                    grid.Refetch()
                    grid.Refresh()
                Case Windows.Forms.DialogResult.OK
                    grid.RootTable.Groups.Clear()
                    grid.RootTable.Groups.AddRange(f.getGroups)
                    grid.Refetch()
                    grid.Refresh()
                Case Windows.Forms.DialogResult.Cancel
            End Select
        Catch ex As Exception
            LogError.Write(ex, "OpenGroupBy")
        End Try
    End Sub

    Public Sub Export2Excel()
        Try
            Dim grid As Janus.Windows.GridEX.GridEX = Nothing
            Select Case uiTabControlGallanex1.SelectedTab.Name
                Case UiTPCompanies.Name
                    grid = GridEX_Companies
                Case UiTPContacts.Name
                    grid = GridEX_Contacts
                Case UiTPGroups.Name
                    grid = GridEX_Groups
                Case UiTPOpportunities.Name
                    grid = GridEX_opps
                Case UiTPUsers.Name
                    grid = GridEX_Users
                Case Else
                    grid = GridEX_Contacts
            End Select

            ' Every export writes to the same file in the user's Documents folder, replacing the
            ' previous export. If that file is still open in Excel, the write fails and the catch
            ' shows its message; any other failure is logged and shows its own message.
            Dim fname As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\export.xls"
            ' The exporter returns the name it actually used, and only a file that exists is
            ' opened.
            fname = GridExFunctions.ExportToExcelGridEXExporter(grid, fname)
            If System.IO.File.Exists(fname) = True Then
                ' Late-bound COM automation requires Excel to be installed. The Excel instance is
                ' left open and visible; only the reference to it is dropped.
                Dim xlApp As Object = CreateObject("Excel.Application")
                xlApp.Workbooks.Open(fname)
                xlApp.Visible = True
                xlApp = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "Export2Excel")
            If TypeOf ex Is System.IO.IOException Then
                MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
            Else
                MessageBox.Show(ex.Message, "export", MessageBoxButtons.OK)
            End If
        End Try
    End Sub

    Public Sub GridExExportClick()
        Try
            Dim grid As Janus.Windows.GridEX.GridEX = Nothing
            Select Case uiTabControlGallanex1.SelectedTab.Name
                Case UiTPCompanies.Name
                    grid = GridEX_Companies
                Case UiTPContacts.Name
                    grid = GridEX_Contacts
                Case UiTPGroups.Name
                    grid = GridEX_Groups
                Case UiTPOpportunities.Name
                    grid = GridEX_opps
                Case UiTPUsers.Name
                    grid = GridEX_Users
                Case Else
                    grid = GridEX_Contacts
            End Select
            Dim ofilename As String = ""
            ' Export receives Nothing as its second argument and returns the path it wrote. The
            ' file opens in its associated application only if it exists.
            ofilename = GridExFunctions.Export(grid, Nothing)
            If System.IO.File.Exists(ofilename) = True Then System.Diagnostics.Process.Start(ofilename)
        Catch ex As Exception
            LogError.Write(ex, "GridExExportClick")
        End Try
    End Sub

    Private Sub OpenAppearance()
        Try
            Dim grid As Janus.Windows.GridEX.GridEX = Nothing
            Select Case uiTabControlGallanex1.SelectedTab.Name
                Case UiTPCompanies.Name
                    grid = GridEX_Companies
                Case UiTPContacts.Name
                    grid = GridEX_Contacts
                Case UiTPGroups.Name
                    grid = GridEX_Groups
                Case UiTPOpportunities.Name
                    grid = GridEX_opps
                Case UiTPUsers.Name
                    grid = GridEX_Users
                Case Else
                    grid = GridEX_Contacts
            End Select
            Dim f As New GridEx.frmAppearance
            f.Grid = grid
            ' frmAppearance works with "TRUE" and "FALSE" strings. TotalRow is an
            ' InheritableBoolean, so Default arrives as "DEFAULT"; unless the form changes it, it
            ' is written back as False.
            f.ShowGroupByheader = grid.GroupByBoxVisible.ToString.ToUpper
            f.ShowTotalRow = grid.TotalRow.ToString.ToUpper
            ' The dialog result is ignored, so the values below are applied after any close and
            ' then saved.
            f.ShowDialog(ParentForm)

            ' Only the exact string TRUE turns the group-by box on; any other text turns it off.
            grid.GroupByBoxVisible = CBool(IIf(f.ShowGroupByheader = "TRUE", True, False))
            If f.ShowTotalRow = "TRUE" Then
                grid.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                grid.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            End If
            ' Savelayouts writes all six layouts, not only the grid that was changed.
            Savelayouts()
        Catch ex As Exception
            LogError.Write(ex, "OpenAppearance")
        End Try
    End Sub

    ''' <summary>
    ''' Hidden columns are dropped and then every field is added back hidden. The column chooser
    ''' then lists all fields, while columns the user already shows stay as they are.
    ''' </summary>
    Private Sub OpenCustomizeColumns()
        Try
            Dim grid As Janus.Windows.GridEX.GridEX = Nothing
            Select Case uiTabControlGallanex1.SelectedTab.Name
                Case UiTPCompanies.Name
                    Try
                        Dim ArrayOfHiddenColumns As New ArrayList
                        Dim ArrayOfVisibleColumns As New ArrayList
                        ' With no root table this loop throws. The inner Catch logs it, and the
                        ' column chooser still opens for this grid.
                        For Each oColumn As GridEXColumn In GridEX_Companies.RootTable.Columns
                            If oColumn.Visible = False Then ArrayOfHiddenColumns.Add(oColumn.Key)
                        Next
                        ' Keys are collected first because removing columns while enumerating the
                        ' Columns collection would break the loop.
                        For Each skey As String In ArrayOfHiddenColumns
                            GridEX_Companies.RootTable.Columns.Remove(skey)
                        Next
                        ' Missing company fields arrive hidden, and captions of existing columns
                        ' stay as they were loaded.
                        CompaniesAddColumnsFromFieldDescriptorsV4(HostFramework, GridEX_Companies, False, False)
                    Catch ex As Exception
                        LogError.Write(ex, "OpenCustomizeColumns.Companies.AddColumnsFromDatabase")
                    End Try
                    grid = GridEX_Companies
                Case UiTPContacts.Name
                    Try
                        Dim ArrayOfHiddenColumns As New ArrayList
                        Dim ArrayOfVisibleColumns As New ArrayList
                        For Each oColumn As GridEXColumn In GridEX_Contacts.RootTable.Columns
                            If oColumn.Visible = False Then ArrayOfHiddenColumns.Add(oColumn.Key)
                        Next
                        For Each skey As String In ArrayOfHiddenColumns
                            GridEX_Contacts.RootTable.Columns.Remove(skey)
                        Next
                        ' Missing contact fields arrive hidden, but captions of existing columns
                        ' are updated to the current display names.
                        ContactsAddColumnsFromFieldDescriptorsV4(HostFramework, GridEX_Contacts, False, False, True)
                    Catch ex As Exception
                        LogError.Write(ex, "OpenCustomizeColumns.Contacts.AddColumnsFromDatabase")
                    End Try
                    grid = GridEX_Contacts
                Case UiTPGroups.Name
                    Try
                        Dim ArrayOfHiddenColumns As New ArrayList
                        Dim ArrayOfVisibleColumns As New ArrayList
                        For Each oColumn As GridEXColumn In GridEX_Groups.RootTable.Columns
                            If oColumn.Visible = False Then ArrayOfHiddenColumns.Add(oColumn.Key)
                        Next
                        For Each skey As String In ArrayOfHiddenColumns
                            GridEX_Groups.RootTable.Columns.Remove(skey)
                        Next
                        ' Groups go through the Groups helper's AddColumnsFromFieldDescriptors,
                        ' not through the V4 method in this class.
                        Groups.AddColumnsFromFieldDescriptors(HostFramework, GridEX_Groups, False)
                    Catch ex As Exception
                        LogError.Write(ex, "OpenCustomizeColumns.Groups.AddColumnsFromDatabase")
                    End Try
                    grid = GridEX_Groups
                Case UiTPOpportunities.Name
                    Try
                        Dim ArrayOfHiddenColumns As New ArrayList
                        Dim ArrayOfVisibleColumns As New ArrayList
                        For Each oColumn As GridEXColumn In GridEX_opps.RootTable.Columns
                            If oColumn.Visible = False Then ArrayOfHiddenColumns.Add(oColumn.Key)
                        Next
                        For Each skey As String In ArrayOfHiddenColumns
                            GridEX_opps.RootTable.Columns.Remove(skey)
                        Next
                        Opportunities.AddColumnsFromFieldDescriptors(HostFramework, GridEX_opps, True)
                        ' After adding, every opportunity column is switched to Bound.
                        For Each oColumn As GridEXColumn In GridEX_opps.RootTable.Columns
                            oColumn.BoundMode = ColumnBoundMode.Bound
                        Next
                    Catch ex As Exception
                        LogError.Write(ex, "OpenCustomizeColumns.Opportunities.AddColumnsFromDatabase")
                    End Try
                    grid = GridEX_opps
                Case UiTPUsers.Name
                    Try
                        ' On the Users tab, fields are added to GridEX_Contacts while the chooser
                        ' below opens for GridEX_Users, and no hidden columns are removed first.
                        Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEX_Contacts, False, False)
                    Catch ex As Exception
                        LogError.Write(ex, "OpenCustomizeColumns.Contacts.AddColumnsFromDatabase")
                    End Try
                    grid = GridEX_Users
                Case Else
                    Try
                        ' Any other tab, including UsersContacts, also adds fields to the contacts
                        ' grid, with True as the last argument.
                        Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEX_Contacts, False, True)
                    Catch ex As Exception
                        LogError.Write(ex, "OpenCustomizeColumns.Contacts.AddColumnsFromDatabase")
                    End Try
                    grid = GridEX_Contacts
            End Select
            Dim f As New GridEx.frmSelectColumns(HostApplication, HostFramework)
            ' Columns are resized and the layouts saved only when the chooser returns OK.
            If f.ShowDialog(HostApplication, Nothing, grid, EntityName) = Windows.Forms.DialogResult.OK Then
                ' The current auto-resize setting is kept so it can be restored after sizing.
                Dim b As Boolean = grid.ColumnAutoResize
                ' Auto-resize is switched off so AutoSizeColumns can size the columns to their
                ' content. DoEvents lets the grid apply that before the previous setting is
                ' restored.
                grid.ColumnAutoResize = False
                grid.AutoSizeColumns()
                Application.DoEvents()
                grid.ColumnAutoResize = b
                Savelayouts()
            End If
        Catch ex As Exception
            ' The log text carries the contacts layout path whichever tab was selected.
            LogError.Write(ex, "OpenCustomizeColumns - " + LayoutFileNameandPath_Contacts)
        End Try
    End Sub

    ''' <summary>
    ''' Each file is opened with FileMode.Create, which replaces an existing layout, and the target
    ''' folder must already exist. All grids share one Try, so a failure on one grid stops saving
    ''' for the grids after it.
    ''' </summary>
    Private Sub Savelayouts()
        Try
            ' UpdateLayoutNames logs its own errors, so when it fails the names keep their
            ' previous values, and a path that is still Nothing is skipped below.
            UpdateLayoutNames()
            Dim fs As System.IO.FileStream
            ' Only a Nothing path is skipped. An empty path reaches FileStream, throws, and ends
            ' saving for this grid and every later one.
            If LayoutFileNameandPath_Contacts Is Nothing = False Then
                fs = New System.IO.FileStream(LayoutFileNameandPath_Contacts, IO.FileMode.Create)
                GridEX_Contacts.SaveLayoutFile(fs)
                fs.Close()
            End If
            If LayoutFileNameandPath_Companies Is Nothing = False Then
                fs = New System.IO.FileStream(LayoutFileNameandPath_Companies, IO.FileMode.Create)
                GridEX_Companies.SaveLayoutFile(fs)
                fs.Close()
            End If
            If LayoutFileNameandPath_Groups Is Nothing = False Then
                fs = New System.IO.FileStream(LayoutFileNameandPath_Groups, IO.FileMode.Create)
                GridEX_Groups.SaveLayoutFile(fs)
                fs.Close()
            End If
            If LayoutFileNameandPath_Opportunities Is Nothing = False Then
                fs = New System.IO.FileStream(LayoutFileNameandPath_Opportunities, IO.FileMode.Create)
                GridEX_opps.SaveLayoutFile(fs)
                fs.Close()
            End If
            If LayoutFileNameandPath_Users Is Nothing = False Then
                fs = New System.IO.FileStream(LayoutFileNameandPath_Users, IO.FileMode.Create)
                GridEX_Users.SaveLayoutFile(fs)
                fs.Close()
            End If
            If LayoutFileNameandPath_UsersContacts Is Nothing = False Then
                fs = New System.IO.FileStream(LayoutFileNameandPath_UsersContacts, IO.FileMode.Create)
                GridEX_UsersContacts.SaveLayoutFile(fs)
                fs.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveLayouts")
        End Try
    End Sub

    ''' <summary>
    ''' Each file loads in its own Try, so a missing or unreadable layout affects only its own grid.
    ''' Default styles are then applied to all six grids, whether or not a layout was loaded.
    ''' </summary>
    Private Sub LoadLayouFiles()
        Try
            ' Names are rebuilt first, so loading always uses the current entity name and mode.
            UpdateLayoutNames()
            ' File.Exists returns False for a Nothing path, so a name that was never built simply
            ' skips loading.
            If System.IO.File.Exists(LayoutFileNameandPath_Contacts) = True Then
                Try
                    ' Using closes the stream even when LoadLayoutFile throws, so a bad layout
                    ' file is not left open.
                    Using fs1 As New System.IO.FileStream(LayoutFileNameandPath_Contacts, IO.FileMode.Open)
                        GridEX_Contacts.LoadLayoutFile(fs1)
                    End Using
                Catch ex As Exception
                    LogError.Write(ex, "LoadLayouFiles.Contacts")
                End Try
            End If
            If System.IO.File.Exists(LayoutFileNameandPath_Companies) = True Then
                Try
                    Using fs As New System.IO.FileStream(LayoutFileNameandPath_Companies, IO.FileMode.Open)
                        GridEX_Companies.LoadLayoutFile(fs)
                    End Using
                Catch ex As Exception
                    LogError.Write(ex, "LoadLayouFiles.Companies")
                End Try
            End If
            If System.IO.File.Exists(LayoutFileNameandPath_Groups) = True Then
                Try
                    Using fs As New System.IO.FileStream(LayoutFileNameandPath_Groups, IO.FileMode.Open)
                        GridEX_Groups.LoadLayoutFile(fs)
                    End Using
                Catch ex As Exception
                    LogError.Write(ex, "LoadLayouFiles.Groups")
                End Try
            End If
            If System.IO.File.Exists(LayoutFileNameandPath_Opportunities) = True Then
                Try
                    Using fs As New System.IO.FileStream(LayoutFileNameandPath_Opportunities, IO.FileMode.Open)
                        GridEX_opps.LoadLayoutFile(fs)
                    End Using
                Catch ex As Exception
                    LogError.Write(ex, "LoadLayouFiles.Opportunities")
                End Try
            End If
            If System.IO.File.Exists(LayoutFileNameandPath_Users) = True Then
                Try
                    Using fs As New System.IO.FileStream(LayoutFileNameandPath_Users, IO.FileMode.Open)
                        GridEX_Users.LoadLayoutFile(fs)
                    End Using
                Catch ex As Exception
                    LogError.Write(ex, "LoadLayouFiles.Users")
                End Try
            End If
            If System.IO.File.Exists(LayoutFileNameandPath_UsersContacts) = True Then
                Try
                    Using fs As New System.IO.FileStream(LayoutFileNameandPath_UsersContacts, IO.FileMode.Open)
                        GridEX_UsersContacts.LoadLayoutFile(fs)
                    End Using
                Catch ex As Exception
                    LogError.Write(ex, "LoadLayouFiles.UsersContacts")
                End Try
            End If
            GridExFunctions.GridExSetDefaultStyle(GridEX_Contacts)
            GridExFunctions.GridExSetDefaultStyle(GridEX_Companies)
            GridExFunctions.GridExSetDefaultStyle(GridEX_Groups)
            GridExFunctions.GridExSetDefaultStyle(GridEX_opps)
            GridExFunctions.GridExSetDefaultStyle(GridEX_Users)
            GridExFunctions.GridExSetDefaultStyle(GridEX_UsersContacts)
        Catch ex As Exception
            LogError.Write(ex, "LoadLayouFiles")
        End Try
    End Sub

    ''' <summary>
    ''' This needs PreferencesNetwork, and so HostFramework. If that read throws, the Catch logs it
    ''' and every name keeps its earlier value.
    ''' </summary>
    Private Sub UpdateLayoutNames()
        Try
            Dim strLayoutfilename As String = ""
            ' In opportunity mode there is one set of layouts, in an Opportunity subfolder shared
            ' by all opportunities. Otherwise each file is prefixed with the entity name, for
            ' example OppAttached.Contacts.AttachedList when no manager is set.
            If AttachedToOpp = True Then
                ' For example, in opportunity mode the contacts layout path becomes the shared
                ' folder followed by Opportunity\Contacts.AttachedList.
                strLayoutfilename = PreferencesNetwork.PreferenceFolderShared + "\Opportunity\"
            Else
                strLayoutfilename = PreferencesNetwork.PreferenceFolderShared + EntityName + "."
            End If
            LayoutFileNameandPath_Contacts = strLayoutfilename + "Contacts.AttachedList"
            ' Truncating at 248 characters can cut off the grid suffix. If the prefix is already
            ' 248 characters or longer, all six names become the same path, and every grid then
            ' saves to and loads from one file.
            If LayoutFileNameandPath_Contacts.Length > 248 Then LayoutFileNameandPath_Contacts = LayoutFileNameandPath_Contacts.Substring(0, 248)

            LayoutFileNameandPath_Companies = strLayoutfilename + "Companies.AttachedList"
            If LayoutFileNameandPath_Companies.Length > 248 Then LayoutFileNameandPath_Companies = LayoutFileNameandPath_Companies.Substring(0, 248)
            LayoutFileNameandPath_Groups = strLayoutfilename + "Groups.AttachedList"
            If LayoutFileNameandPath_Groups.Length > 248 Then LayoutFileNameandPath_Groups = LayoutFileNameandPath_Groups.Substring(0, 248)

            ' These suffixes are the file names of saved layouts. If one is renamed, layouts saved
            ' under the old name are no longer loaded.
            LayoutFileNameandPath_Opportunities = strLayoutfilename + "Opportunities.AttachedListv10.2"
            If LayoutFileNameandPath_Opportunities.Length > 248 Then LayoutFileNameandPath_Opportunities = LayoutFileNameandPath_Opportunities.Substring(0, 248)

            LayoutFileNameandPath_Users = strLayoutfilename + "User.AttachedList"
            If LayoutFileNameandPath_Users.Length > 248 Then LayoutFileNameandPath_Users = LayoutFileNameandPath_Users.Substring(0, 248)
            LayoutFileNameandPath_UsersContacts = strLayoutfilename + "UsersContacts.AttachedList"
            If LayoutFileNameandPath_UsersContacts.Length > 248 Then LayoutFileNameandPath_UsersContacts = LayoutFileNameandPath_UsersContacts.Substring(0, 248)
        Catch ex As Exception
            LogError.Write(ex, "UpdateLayoutNames")
        End Try
    End Sub
#End Region

#Region "ACTFields"

    ''' <summary>
    ''' A hidden CONTACTID column is created first. Errors are rethrown to the caller's Try.
    ''' </summary>
    Private Sub ContactsAddColumnsFromFieldDescriptorsV4(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean, lAddVirtual As Boolean, lUpdateCaption As Boolean)
        Try
            ' The hidden ID column goes through GridExFunctions.GridExColumnCreate. Each contact
            ' field then goes through GridExColumnCreateV4 with the visibility and caption flags
            ' passed in.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.AllText, "CONTACT", "CONTACTID", "CONTACTID", "CONTACTID", False)
            For Each oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                GridExColumnCreateV4(GridEx, oFieldDescriptor.ACTFieldType, "TBL_CONTACT", oFieldDescriptor.Name, oFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub CompaniesAddColumnsFromFieldDescriptorsV4(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean, lUpdateCaption As Boolean)
        Try
            ' Companies follow the same pattern: a hidden COMPANYID column, then one V4 column for
            ' each company field.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.AllText, "COMPANY", "COMPANYID", "COMPANYID", "COMPANYID", False)
            For Each oFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                GridExColumnCreateV4(GridEx, oFieldDescriptor.ACTFieldType, "TBL_COMPANY", oFieldDescriptor.Name, oFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub GroupsAddColumnsFromFieldDescriptorsV4(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean, lUpdateCaption As Boolean)
        Try
            ' Unlike the contact and company versions, each group field goes through
            ' GridExFunctions.GridExColumnCreate rather than GridExColumnCreateV4.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.AllText, "GROUP", "GROUPID", "GROUPID", "GROUPID", False)
            For Each oFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                GridExFunctions.GridExColumnCreate(GridEx, oFieldDescriptor.ACTFieldType, "TBL_GROUP", oFieldDescriptor.Name, oFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub AddColumnsFromFieldDescriptors(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean, lUpdateCaption As Boolean)
        Try
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.AllText, "OPPORTUNITY", "OPPORTUNITYID", "OPPORTUNITYID", "OPPORTUNITYID", False)
            ' Opportunity columns use ColumnName as the data member, while contacts and companies
            ' use Name.
            For Each oFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                If oFieldDescriptor.DisplayName.ToUpper.Contains("CAD Designed By".ToUpper) = True Then
                    Dim s As String = ""
                End If
                GridExFunctions.GridExColumnCreate(GridEx, oFieldDescriptor.ACTFieldType, "TBL_OPPORTUNITY", oFieldDescriptor.ColumnName, oFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This finds the column keyed by DataMember or appends a new one, then sets its editor, data
    ''' type, format and totals from the field type. lnew records whether this call created the root
    ''' table, and it gates the image size and Sum totals. For example, a new currency column gets
    ''' width 60, far alignment, format c and a Sum total when the root table was just created.
    ''' </summary>
    Private Function GridExColumnCreateV4(ByVal GridEx As Janus.Windows.GridEX.GridEX, ACTFieldType As FieldDataType, Entityname As String, DataMember As String, Caption As String, isVisible As Boolean, UpdateCaption As Boolean) As GridEXColumn
        Try
            Dim lnew As Boolean = False
            If GridEx.RootTable Is Nothing Then
                GridEx.RootTable = New GridEXTable
                lnew = True
            End If
            ' Columns are matched by DataMember used as the key. A missing column is appended at
            ' the end with a width chosen by field type, for example 75 for dates and 150 for
            ' text.
            Dim oColumn As GridEXColumn = GridEx.RootTable.Columns.Item(DataMember)
            If oColumn Is Nothing Then
                oColumn = New GridEXColumn
                ' Inserting at Count appends, so new fields follow the existing columns in the
                ' order they are added.
                GridEx.RootTable.Columns.Insert(GridEx.RootTable.Columns.Count, oColumn)
                oColumn.Caption = Caption
                oColumn.Key = DataMember
                oColumn.DataMember = DataMember
                oColumn.ShowInFieldChooser = True
                oColumn.Visible = isVisible
                oColumn.BoundMode = ColumnBoundMode.Bound
                Select Case ACTFieldType
                    Case FieldDataType.Date, FieldDataType.Clarion_Date
                        oColumn.Width = 75
                    Case FieldDataType.DateTime
                        oColumn.Width = 100
                    Case FieldDataType.Time
                        oColumn.Width = 60
                    Case FieldDataType.Clarion_MEMO
                        oColumn.Width = 60
                    Case FieldDataType.AllCurrency, FieldDataType.AllDecimal
                        oColumn.Width = 60
                    Case FieldDataType.AllLogical
                        oColumn.Width = 65
                    Case FieldDataType.GuidLogical
                        oColumn.Width = 65
                        ' GuidLogical check values are the Short values 0 and 1, and the type
                        ' switch below sets them again.
                        oColumn.CheckBoxFalseValue = CShort(0)
                        oColumn.CheckBoxTrueValue = CShort(1)
                    Case Else
                        oColumn.Width = 150
                End Select
                If lnew = True Then
                    ' The image size is set only for a root table created in this call.
                    If ACTFieldType = FieldDataType.Image Then oColumn.BoundImageSize = New Size(100, 70)
                End If
            Else
                If UpdateCaption = True Then
                    oColumn.Caption = Caption
                End If
                oColumn.ShowInFieldChooser = True
                ' An existing column can only be made visible here. Passing False never hides it,
                ' so columns the user chose stay shown.
                If isVisible = True Then oColumn.Visible = isVisible
            End If
            ' The final BoundMode is always Bound, because this setting is overwritten before the
            ' function returns.
            oColumn.BoundMode = ColumnBoundMode.UnboundFetch
            Select Case ACTFieldType
                ' Text-like types, including URL and editable pick fields, are edited in a text
                ' box as strings.
                Case FieldDataType.AllText, FieldDataType.Clarion_String, FieldDataType.CommaDelimitedText, FieldDataType.PickEditable, FieldDataType.URL
                    oColumn.DataTypeCode = System.TypeCode.String
                    oColumn.EditType = EditType.TextBox
                Case FieldDataType.DropDownList
                    ' Drop-down fields are shown as plain text, with sorting off and no value
                    ' list.
                    oColumn.EditType = EditType.TextBox
                    oColumn.AllowSort = False
                    oColumn.HasValueList = False
                    oColumn.DataTypeCode = System.TypeCode.String
                Case FieldDataType.LookUpList, FieldDataType.AutoIncrement
                    ' Lookup and auto-increment fields use the RowIndicator column type.
                    oColumn.ColumnType = ColumnType.RowIndicator
                    oColumn.DataTypeCode = System.TypeCode.String
                Case FieldDataType.Date, FieldDataType.Clarion_Date
                    ' Date types get a calendar drop-down and a DateTime type. The standard .NET
                    ' format strings d, G and t give short date, general date-time and short time.
                    oColumn.EditType = EditType.CalendarCombo
                    oColumn.DataTypeCode = System.TypeCode.DateTime
                    ' A format string is set only when it is empty, so a format loaded from a
                    ' layout file survives.
                    If oColumn.FormatString.ToString = String.Empty Then
                        oColumn.FormatString = "d"
                    End If
                Case FieldDataType.DateTime
                    oColumn.EditType = EditType.CalendarCombo
                    oColumn.DataTypeCode = System.TypeCode.DateTime
                    If oColumn.FormatString.ToString = String.Empty Then
                        oColumn.FormatString = "G"
                    End If
                Case FieldDataType.Time
                    oColumn.EditType = EditType.CalendarCombo
                    oColumn.DataTypeCode = System.TypeCode.DateTime
                    If oColumn.FormatString.ToString = String.Empty Then
                        oColumn.FormatString = "t"
                    End If
                Case FieldDataType.AllCurrency
                    oColumn.EditType = EditType.TextBox
                    If oColumn.FormatString.ToString = String.Empty Then
                        ' Alignment, format and total format are set together, and only when no
                        ' format exists yet; c is the standard currency format.
                        oColumn.TextAlignment = TextAlignment.Far
                        oColumn.FormatString = "c"
                        oColumn.TotalFormatString = "c"
                    End If
                    ' Sum totals are added only when this call created the root table, so a loaded
                    ' layout keeps its own aggregates.
                    If lnew = True Then
                        If oColumn.AggregateFunction = AggregateFunction.None Then oColumn.AggregateFunction = AggregateFunction.Sum
                    End If
                    oColumn.DataTypeCode = System.TypeCode.Decimal
                Case FieldDataType.AllDecimal
                    oColumn.EditType = EditType.TextBox
                    If oColumn.FormatString.ToString = String.Empty Then
                        oColumn.TextAlignment = TextAlignment.Far
                        oColumn.FormatString = "G"
                        oColumn.TotalFormatString = "G"
                    End If
                    If lnew = True Then
                        If oColumn.AggregateFunction = AggregateFunction.None Then oColumn.AggregateFunction = AggregateFunction.Sum
                    End If
                    oColumn.DataTypeCode = System.TypeCode.Decimal
                Case FieldDataType.AllIntegerNumber
                    oColumn.EditType = EditType.TextBox
                    ' Integer columns are always right-aligned, even after a layout load, and get
                    ' no format string.
                    oColumn.TextAlignment = TextAlignment.Far
                    If lnew = True Then
                        If oColumn.AggregateFunction = AggregateFunction.None Then oColumn.AggregateFunction = AggregateFunction.Sum
                    End If
                    oColumn.DataTypeCode = System.TypeCode.Int32
                Case FieldDataType.AllLogical
                    oColumn.ColumnType = ColumnType.CheckBox
                    oColumn.EditType = EditType.CheckBox
                    oColumn.DataTypeCode = System.TypeCode.Boolean
                Case FieldDataType.GuidLogical
                    oColumn.ColumnType = ColumnType.CheckBox
                    oColumn.EditType = EditType.CheckBox
                    oColumn.CheckBoxFalseValue = CShort(0)
                    oColumn.CheckBoxTrueValue = CShort(1)
                    ' The data type is Byte while the check values are Short.
                    oColumn.DataTypeCode = System.TypeCode.Byte
                ' Memo fields keep only the width they were given when the column was created.
                Case FieldDataType.Clarion_MEMO
                Case FieldDataType.Image
                    ' Image columns render the bound value as an image and cannot be sorted.
                    oColumn.ColumnType = ColumnType.Image
                    oColumn.AllowSort = False
            End Select
            oColumn.BoundMode = ColumnBoundMode.Bound
            Return oColumn
        Catch ex As Exception
            LogError.Write(ex, "ACTData:GridExColumnCreate")
        End Try
        ' Any error is logged and the caller receives Nothing.
        Return Nothing
    End Function

#End Region

#Region "HostApplicationOnly"
    ''' <summary>
    ''' Host application events hold a reference to this control until they are removed. Call this
    ''' before the control is discarded, or RefreshOpp keeps running for it.
    ''' </summary>
    Public Sub RemoveAllHandlers()
        RemoveHostAppplicationHandlers()
    End Sub

    Private Sub RemoveHostAppplicationHandlers()
        Try
            ' NONE removes nothing, just as AddHostAppplicationHandlers adds nothing for it.
            Select Case HostApplicationType
                Case GallanexEnumorators.HostApplicationType.NONE
                Case GallanexEnumorators.HostApplicationType.IAPP
                    ' Only the IAPP host type has handlers, and HostApplicationType is never
                    ' changed in this class.
                    RemoveHandler _HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                    ' AddHostAppplicationHandlers attaches HostApplicationBeforeLogoff to
                    ' AfterLogoff as well, so that pairing is removed here.
                    RemoveHandler _HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                    RemoveHandler _HostApplication.UIClosing, AddressOf HostApplicationUIClosing
                    RemoveHandler _HostApplication.CurrentViewChanged, AddressOf HostApplicationCurrentViewChanged
                    RemoveHandler _HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

            End Select
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
    End Sub

    Private Sub AddHostAppplicationHandlers()
        Try
            Select Case HostApplicationType
                Case GallanexEnumorators.HostApplicationType.NONE
                Case GallanexEnumorators.HostApplicationType.IAPP
                    ' All host handlers are detached first, so calling this more than once never
                    ' doubles a subscription.
                    RemoveHostAppplicationHandlers()
                    ' The logoff, closing and view handlers are attached by method address, so
                    ' removing the same addresses in RemoveHostAppplicationHandlers undoes them.
                    AddHandler _HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                    AddHandler _HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                    AddHandler _HostApplication.UIClosing, AddressOf HostApplicationUIClosing
                    AddHandler _HostApplication.CurrentViewChanged, AddressOf HostApplicationCurrentViewChanged
                    ' Removing before adding stops a repeated call from subscribing RefreshOpp
                    ' twice, which would refresh twice on every opportunity change.
                    RemoveHandler _HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                    AddHandler _HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrEntityGridExControlAddhandlers")
        End Try
    End Sub

    ''' <summary>
    ''' This handler serves both BeforeLogoff and AfterLogoff, and its Try contains no statements.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:HostApplicationBeforeLogoff:Sender")
        End Try
    End Sub

    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:HostApplicationUIClosing ")
        End Try
    End Sub

    Private Sub HostApplicationCurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' Select Case does not fall through. Only the opportunity detail view refreshes; the
            ' other listed views, including Act.UI.IOpportunityView, do nothing.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                Case "Act.UI.IContactListView"
                Case "Act.UI.ICompanyListView"
                Case "Act.UI.IGroupListView"
                Case "Act.UI.IOpportunityView"
                Case "Act.UI.IOpportunityDetailView"
                    RefreshOpp()
                Case "Act.UI.ITaskView"
                Case Else
            End Select
        Catch ex As Exception
            LogError.Write(ex, "usrViewGeneric_VisibleChanged")
        End Try
    End Sub

#End Region

End Class
End Namespace
