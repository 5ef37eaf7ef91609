' Shows, in one tab per link type, the contacts, companies, groups, opportunities and users linked
' to the current record of a bound custom sub-entity, each in its own GridEX grid. Users change
' those links through picker dialogs. Setting EntityManager hides the tabs the entity does not
' support, reads caption texts from preferences, loads saved grid layouts and refreshes. RefreshUI
' runs again whenever the binding source's current item changes. Context-menu commands act on the
' grid of the selected tab, and layouts are saved back to the shared preference folder.
' HostFramework and EntityBindingSource must be set before EntityManager, because the preferences
' and the refresh read them.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Tab
Imports System.IO
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework.MutableEntities
Imports Act.Framework.ComponentModel
Namespace CustomControls

    ''' <summary>
    ''' The designer-built tab control, grids, tab pages, context menu and select button come from
    ''' usrAttachedToList. The attributes here only shape how the control appears in the designer
    ''' toolbox and property grid.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.DataGridView)), Localizable(True), Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), Description("ACT! Table "), Browsable(True), Category("Custom")> Public Class AttachedToList
        Inherits usrAttachedToList

        ''' <summary>
        ''' EntityDisplayName reads its display name from this descriptor, so the descriptor must be
        ''' set before that property is read.
        ''' </summary>
        Private _EntityDescriptor As CustomEntityDescriptor
        ''' <summary>
        ''' Source whose Current item is the sub-entity being shown. The EntityBindingSource setter
        ''' wires its CurrentItemChanged event to EntityChanged, so moving to another record
        ''' rebuilds every grid.
        ''' </summary>
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        ''' <summary>
        ''' Its ManagedEntity supplies two things: the entity name used in every layout file name,
        ''' and the parent-link flags that decide which tabs survive setup.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap


        ''' <summary>
        ''' The framework supplies preferences, users and field descriptors. The application is
        ''' passed to the pickers, the e-mail manager and the record views opened from grid links.
        ''' </summary>
        Private _HostApplication As Act.UI.ActApplication
        Private _HostFramework As ActFramework

        ''' <summary>
        ''' Both preference objects start as Nothing and are created on their first read through the
        ''' properties below, then kept for the life of the control.
        ''' </summary>
        Private _PreferencesNetwork As Preferences_Impact = Nothing
        Private _PreferencesEntity As Preferences_View = Nothing

        ''' <summary>
        ''' Full paths of the saved layouts, one per grid. LoadLayouFiles sets all six, and
        ''' Savelayouts fills in any that are still Nothing using the same naming pattern.
        ''' </summary>
        Private _LayoutFileNameandPath_Contacts As String
        Private _LayoutFileNameandPath_Companies As String
        Private _LayoutFileNameandPath_Groups As String
        Private _LayoutFileNameandPath_Opportunities As String

        Private _LayoutFileNameandPath_Users As String
        Private _LayoutFileNameandPath_UsersContacts As String
        ''' <summary>
        ''' These defaults are used for tab captions, select-button text and picker titles until
        ''' EntityManager is set, which replaces them with preference values. RefreshUI then pads
        ''' them to build the captions that show counts.
        ''' </summary>
        Private _ACTEntityContactText As String = "Contacts"
        Private _ACTEntityGroupText As String = "Groups"
        Private _ACTEntityCompanyText As String = "Companies"
        Private _ACTEntityOpportunityText As String = "Opportunities"

        Private _ACTField As String = String.Empty
        Private _ACTTable As String = String.Empty

        ''' <summary>
        ''' Each setter below applies its flag to the matching tab straight away, so these fields
        ''' only mirror the last requested value.
        ''' </summary>
        Private _ACTDisplayContacts As Boolean = True
        Private _ACTDisplayCompanies As Boolean = True
        Private _ACTDisplayGroups As Boolean = True
        Private _ACTDisplayOpportunities As Boolean = True
        Private _ACTDisplayUsers As Boolean = True
        Private _ACTDisplayUsersContacts As Boolean = False
        ''' <summary>
        ''' The value "Display Users With Contacts" makes RefreshUI remove the Users tab and show
        ''' users among the contacts. Any other value makes it split users from contacts into
        ''' separate lists.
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


        ''' <summary>
        ''' RefreshUI rebuilds these lists from the current item's contacts.
        ''' AttachedContactAndUserList holds everything that is linked. The other two hold the parts
        ''' that ACTUsersStyle selects.
        ''' </summary>
        Public AttachedUserList As ContactList = Nothing
        Public AttachedContactList As ContactList = Nothing
        Public AttachedContactAndUserList As ContactList = Nothing

        ''' <summary>
        ''' Both flags are passed straight to the contact picker when the select button is clicked
        ''' on the Contacts tab.
        ''' </summary>
        Private _OpenPickerEmpty As Boolean = False
        Private _OpenPickerCompanyContacts As Boolean = False

        Public Sub New()


            ' Raising the button in the z-order draws it over the tab control that shares its
            ' area.
            uibtnContactsAdd.BringToFront()

            ' With TabStop off the control is skipped by the Tab key. The high TabIndex only
            ' matters if TabStop is turned back on.
            Me.TabIndex = 999
            Me.TabStop = False


        End Sub


        Private ReadOnly Property PreferencesNetwork() As Preferences_Impact
            Get
                ' The folder is built from the user's Documents path. HostFramework supplies the
                ' workgroup path and the database, so reading this before HostFramework is set
                ' throws a NullReferenceException.
                If _PreferencesNetwork Is Nothing Then
                    _PreferencesNetwork = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                End If
                Return _PreferencesNetwork
            End Get
        End Property

        Private ReadOnly Property PreferencesEntity() As Preferences_View
            Get
                ' Shared preferences are used only when the network setting equals "TRUE".
                ' EntityName is empty until EntityManager is set, and the object is cached on its
                ' first read, so a read before then fixes it to the empty name from that point on.
                If _PreferencesEntity Is Nothing Then _PreferencesEntity = New Preferences_View(PreferencesNetwork.PreferenceFolder, PreferencesNetwork.PreferenceFolderShared, HostFramework.CurrentDatabase, EntityName, IIf(PreferencesNetwork.SharedPreferences = "TRUE", True, False), String.Empty)
                Return _PreferencesEntity
            End Get
        End Property


        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the framework also detaches EntityChanged from the binding source, so a
                ' later current-item change no longer starts a refresh.
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

            End Set
        End Property

        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                _HostApplication = value
            End Set
        End Property


        Public Property EntityIcon() As Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property


        Public Property EntityBitMap() As Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property


        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws if EntityDescriptor has not been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        Public ReadOnly Property EntityName() As String
            Get
                ' Returns an empty string until EntityManager is set. After that it returns the
                ' managed entity's name, which begins every layout file name.
                If Me.EntityManager Is Nothing Then Return String.Empty
                Return EntityManager.ManagedEntity.Name
            End Get
        End Property


        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Assigning a manager runs the one-time setup below. Assigning Nothing only clears
                ' the field and leaves the tabs, captions and grids as they were.
                _EntityManager = value
                If value IsNot Nothing Then
                    'set visible tabs here all are set invisible in design
                    Try

                        Me.Enabled = True
                        ' ParentEntity is a set of flags. A tab stays only when its RecordLink bit
                        ' is present. For example, Contacts Or Companies keeps those two tabs and
                        ' removes the Groups and Opportunities tabs. The Users and Users/Contacts
                        ' tabs are not touched here.
                        Dim Contact As Boolean = (EntityManager.ManagedEntity.ParentEntity And RecordLink.Contacts) = RecordLink.Contacts
                        Dim Company As Boolean = (EntityManager.ManagedEntity.ParentEntity And RecordLink.Companies) = RecordLink.Companies
                        Dim Group As Boolean = (EntityManager.ManagedEntity.ParentEntity And RecordLink.Groups) = RecordLink.Groups
                        Dim opportunity As Boolean = (EntityManager.ManagedEntity.ParentEntity And RecordLink.Opportunities) = RecordLink.Opportunities
                        ' Pages are removed from the tab control's collection rather than hidden.
                        ' If this step fails, the error is logged and setup still goes on to the
                        ' preference step.
                        If Not Contact Then uiTabControlGallanex1.TabPages.Remove(UiTPContacts)
                        If Not Company Then uiTabControlGallanex1.TabPages.Remove(UiTPCompanies)
                        If Not Group Then uiTabControlGallanex1.TabPages.Remove(UiTPGroups)
                        If Not opportunity Then uiTabControlGallanex1.TabPages.Remove(UiTPOpportunities)
                    Catch ex As Exception
                        LogError.Write(ex, String.Concat("AttachedToList:EntityManager:ShowTabs"))
                    End Try

                    ' update the preferences with custom values ( if they exist)


                    Try

                        If PreferencesNetwork IsNot Nothing Then
                            ' Captions are read before UpdateSelectButtonText builds the button
                            ' text from them. LoadLayouFiles runs here because EntityName, which
                            ' every layout path needs, is only known once the manager is set.
                            _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                            _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                            _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                            _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")

                            UiTPContacts.Text = _ACTEntityContactText
                            UiTPCompanies.Text = _ACTEntityCompanyText
                            UiTPGroups.Text = _ACTEntityGroupText
                            UiTPOpportunities.Text = _ACTEntityOpportunityText
                            UpdateSelectButtonText()
                            LoadLayouFiles()
                        End If

                    Catch ex As Exception
                        LogError.Write(ex, String.Concat("AttachedToList:EntityManager:Preferences"))
                    End Try

                    ' RefreshUI runs even when the preference step failed. It returns quietly if
                    ' there is no binding source or current item yet.
                    RefreshUI()

                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                ' The handler is detached from the old source before the field changes. It is then
                ' removed from the new source and added back, so assigning the same source again
                ' does not subscribe it twice. In design mode nothing is wired.
                If Not _EntityBindingSource Is Nothing AndAlso Not Me.DesignMode Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value

                Try
                    If Not Me.DesignMode Then
                        If value Is Nothing Then
                            If Not _EntityBindingSource Is Nothing Then
                                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            End If

                        Else
                            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        End If
                    End If
                Catch ex As Exception
                    ' A failure while wiring is logged together with the entity name, and the new
                    ' source stays assigned.
                    LogError.Write(ex, String.Concat("AttachedToCustomTable:SET:ACTParentBindingManager", "-", "EntityName=", EntityName.ToString))
                End Try
            End Set
        End Property

        ''' <summary>
        ''' The value is stored in a Boolean field, so the assigned text must convert: "True" or
        ''' "False" works, and other text throws an InvalidCastException.
        ''' </summary>
        <System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Can the end-user remove this control from the form."), System.ComponentModel.Browsable(False), DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter))> _
        Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        <System.ComponentModel.Browsable(False), Category("ACT!"), System.ComponentModel.Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))> _
        Property ACTField() As String
            Get
                Return _ACTField

            End Get
            Set(ByVal value As String)
                _ACTField = value

            End Set
        End Property


        <System.ComponentModel.Browsable(True), Category("ACT!"), System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property


        <System.ComponentModel.Browsable(False), Category("ACT!"), System.ComponentModel.Description("Set the ACT! table")> _
        Property ACTTable() As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal value As String)
                _ACTTable = value

            End Set
        End Property

        <System.ComponentModel.Browsable(False), System.ComponentModel.Description("Is this Bindable ")> _
        Property ACTBindable() As Boolean
            Get
                ' Always reports False, and assignments are ignored.
                Return False
            End Get
            Set(ByVal value As Boolean)

            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                If value = False Then
                    ' Switching off copies the parent's background color, so the control must
                    ' already have a parent. Switching on restores white. Either way only the look
                    ' changes; the Enabled property is not touched.
                    Me.BackColor = Me.Parent.BackColor
                Else

                    Me.BackColor = Drawing.Color.White

                End If
                Me.Invalidate()
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Only stores the flag and repaints; the control's Visible property is not
                ' changed.
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property LayoutFileNameandPath_Contacts() As String
            Get
                Return _LayoutFileNameandPath_Contacts
            End Get
            Set(ByVal value As String)
                ' LoadLayouFiles rebuilds all six paths, so a value assigned here from outside
                ' lasts only until the next time it runs.
                _LayoutFileNameandPath_Contacts = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property LayoutFileNameandPath_Companies() As String
            Get
                Return _LayoutFileNameandPath_Companies
            End Get
            Set(ByVal value As String)
                _LayoutFileNameandPath_Companies = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property LayoutFileNameandPath_Opportunities() As String
            Get
                Return _LayoutFileNameandPath_Opportunities
            End Get
            Set(ByVal value As String)
                _LayoutFileNameandPath_Opportunities = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property LayoutFileNameandPath_Groups() As String
            Get
                Return _LayoutFileNameandPath_Groups
            End Get
            Set(ByVal value As String)
                _LayoutFileNameandPath_Groups = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property LayoutFileNameandPath_Users() As String
            Get
                Return _LayoutFileNameandPath_Users
            End Get
            Set(ByVal value As String)
                _LayoutFileNameandPath_Users = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property LayoutFileNameandPath_UsersContacts() As String
            Get
                Return _LayoutFileNameandPath_UsersContacts
            End Get
            Set(ByVal value As String)
                _LayoutFileNameandPath_UsersContacts = value
            End Set
        End Property

        <Category("Custom"), Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                ' The text is stored and the control repainted. No tooltip component is fed from
                ' here.
                Me.Invalidate()
            End Set
        End Property

        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Hide the Contacts Tab "), System.ComponentModel.Browsable(True)> _
        Public Property ACTDisplayContacts() As Boolean
            Get
                Return _ACTDisplayContacts
            End Get
            Set(ByVal Value As Boolean)
                ' Shows or hides the Contacts tab at once. When the tab is shown and no tab is
                ' selected yet, it becomes the selected one. Errors while selecting are ignored.
                _ACTDisplayContacts = Value
                ' phaseII
                UiTPContacts.TabVisible = Value
                If Value Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPContacts
                        Catch ex As Exception

                        End Try
                    End If
                End If

            End Set
        End Property

        <System.ComponentModel.Description("Hide the Company Tab"), System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True)> _
        Public Property ACTDisplayCompanies() As Boolean
            Get
                Return _ACTDisplayCompanies
            End Get
            Set(ByVal Value As Boolean)
                ' Same pattern as ACTDisplayContacts, applied to the Companies tab.
                _ACTDisplayCompanies = Value
                ' phaseII
                UiTPCompanies.TabVisible = Value
                If Value Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPCompanies
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End Set
        End Property

        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Hide the Group Tab "), System.ComponentModel.Browsable(True)> _
        Public Property ACTDisplayGroups() As Boolean
            Get
                Return _ACTDisplayGroups
            End Get
            Set(ByVal Value As Boolean)
                ' Same pattern as ACTDisplayContacts, applied to the Groups tab.
                _ACTDisplayGroups = Value
                ' phaseII
                UiTPGroups.TabVisible = Value
                If Value Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPGroups
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End Set
        End Property

        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Hide the Users Tab "), System.ComponentModel.Browsable(True)> _
        Public Property ACTDisplayUsers() As Boolean
            Get
                Return _ACTDisplayUsers
            End Get
            Set(ByVal Value As Boolean)
                ' Unlike the Contacts, Companies, Groups and Opportunities setters, this one never
                ' changes the selected tab.
                _ACTDisplayUsers = Value
                ' phaseII
                UiTPUsers.TabVisible = Value

            End Set
        End Property

        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Hide the Users/Contacts Tab "), System.ComponentModel.Browsable(True)> _
        Public Property ACTDisplayUsersContacts() As Boolean
            Get
                Return _ACTDisplayUsersContacts
            End Get
            Set(ByVal Value As Boolean)
                ' Only toggles the tab's visibility. The selected tab is left alone.
                _ACTDisplayUsersContacts = Value
                ' phaseII
                UiTPUsersContacts.TabVisible = Value
            End Set
        End Property

        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Hide the Opportunity Tab "), System.ComponentModel.Browsable(True)> _
        Public Property ACTDisplayOpportunities() As Boolean
            Get
                Return _ACTDisplayOpportunities
            End Get
            Set(ByVal Value As Boolean)
                ' Same pattern as ACTDisplayContacts, applied to the Opportunities tab.
                _ACTDisplayOpportunities = Value
                ' phaseII
                UiTPOpportunities.TabVisible = Value
                If Value Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPOpportunities
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End Set
        End Property


        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Show/Hide the [Select] button"), System.ComponentModel.Browsable(True)> _
        Public Property ACTShowSelectButton() As Boolean
            Get
                Return _ACTShowSelectButton
            End Get
            Set(ByVal Value As Boolean)
                _ACTShowSelectButton = Value
                ' Hiding the button removes the only way in this control to open a picker.
                uibtnContactsAdd.Visible = _ACTShowSelectButton
            End Set
        End Property
        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Set the Tab Mode "), System.ComponentModel.Browsable(True), TypeConverter(GetType(ACTTabModeUsersStyleConverter))> _
        Public Property ACTUsersStyle() As String
            Get
                Return _ACTUsersStyle
            End Get
            Set(ByVal Value As String)
                ' RefreshUI reads this value on every refresh. Changing it does not start a
                ' refresh by itself.
                _ACTUsersStyle = Value
            End Set
        End Property


        <System.ComponentModel.Category("Custom"), System.ComponentModel.Description("Contact or Users style columns "), System.ComponentModel.Browsable(True), TypeConverter(GetType(ACTTabModeUsersListStyleConverter))> _
        Public Property ACTUsersColumns() As String
            Get
                Return _ACTUsersColumns
            End Get
            Set(ByVal Value As String)
                ' Only decides which tab is selected when none is selected: "UserList" picks the
                ' Users tab, and any other value picks the Users/Contacts tab.
                _ACTUsersColumns = Value
                ' phaseII
                If Value = "UserList" Then
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPUsers
                        Catch ex As Exception

                        End Try
                    End If

                Else
                    If uiTabControlGallanex1.SelectedTab Is Nothing Then
                        Try
                            uiTabControlGallanex1.SelectedTab = UiTPUsersContacts
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End Set
        End Property
        <Category("Custom"), DefaultValue(False), Browsable(True), System.ComponentModel.Description("Open the picker form with no contacts selected. ( Contact picker only.)")> _
        Public Property OpenPickerEmpty() As Boolean
            Get
                Return _OpenPickerEmpty
            End Get
            Set(ByVal value As Boolean)
                _OpenPickerEmpty = value
            End Set
        End Property

        <Browsable(True), Category("Custom"), DefaultValue(False), System.ComponentModel.Description("Open the picker form displaying only contacts attached to the current companies attached.")> _
        Public Property OpenPickerCompanyContacts() As Boolean
            Get
                Return _OpenPickerCompanyContacts
            End Get
            Set(ByVal Value As Boolean)
                _OpenPickerCompanyContacts = Value
            End Set
        End Property
        ''' <summary>
        ''' Saves every grid layout each time the control validates. Any failure is swallowed, and
        ''' the event's Cancel is never set, so validation always goes through.
        ''' </summary>
        Public Sub MyBase_Validating() Handles MyBase.Validating
            Try

                Savelayouts()
            Catch ex As Exception

            End Try
        End Sub

        Private Sub TabControlGallanex1_SelectedTabChanged(ByVal sender As Object, ByVal e As TabEventArgs) Handles uiTabControlGallanex1.SelectedTabChanged
            ' Keeps the select button's caption in step with the newly selected tab.
            UpdateSelectButtonText()
        End Sub
        Private Sub UpdateSelectButtonText()
            Try
                ' Builds "[ Select <caption> ]" from the tab's entity text, for example "[ Select
                ' Contacts ]" with the default captions. The Users/Contacts tab has no case, so
                ' the previous text stays. With no selected tab, reading Name throws and the
                ' exception is ignored.
                Select Case uiTabControlGallanex1.SelectedTab.Name

                    Case UiTPContacts.Name : uibtnContactsAdd.Text = "[ Select " & _ACTEntityContactText & " ]"
                    Case UiTPCompanies.Name : uibtnContactsAdd.Text = "[ Select " & _ACTEntityCompanyText & " ]"
                    Case UiTPGroups.Name : uibtnContactsAdd.Text = "[ Select " & _ACTEntityGroupText & " ]"
                    Case UiTPOpportunities.Name : uibtnContactsAdd.Text = "[ Select " & _ACTEntityOpportunityText & " ]"
                    Case UiTPUsers.Name : uibtnContactsAdd.Text = "[ Select Users ]"
                End Select
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Opens the picker for the selected tab and writes the result to the current sub-entity. A
        ''' Nothing result leaves the links as they are, an empty list clears them, and any other
        ''' list replaces them. EntityChanged then rebuilds the grids and counts.
        ''' </summary>
        Private Sub uiBtnContacts_click(ByVal sender As Object, ByVal e As EventArgs) Handles uibtnContactsAdd.Click
            Try
                Select Case uiTabControlGallanex1.SelectedTab.Name
                    Case UiTPContacts.Name

                        ' The extended picker form is used only when the network preference equals
                        ' "TRUE". The current item and both OpenPicker flags are passed through
                        ' unchanged.
                        Dim lContacts As ContactList = CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, EntityBindingSource.Current, _ACTEntityContactText, IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), _OpenPickerEmpty, OpenPickerCompanyContacts)
                        If lContacts IsNot Nothing Then
                            If lContacts.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearContacts()
                            Else
                                ' Current is typed Object, so SetContacts is resolved at run time;
                                ' the clearing branch casts explicitly. The same split applies to
                                ' the company, group and opportunity branches below.
                                EntityBindingSource.Current.SetContacts(lContacts)
                            End If
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPCompanies.Name

                        Dim lCompanies As CompanyList = CustomSubEntity.GetCompaniesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityCompanyText)
                        If lCompanies IsNot Nothing Then
                            If lCompanies.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearCompanies()
                            Else
                                EntityBindingSource.Current.SetCompanies(lCompanies)
                            End If
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPGroups.Name

                        Dim lGroups As GroupList = CustomSubEntity.GetGroupsFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityGroupText)
                        If lGroups IsNot Nothing Then
                            If lGroups.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearGroups()
                            Else
                                EntityBindingSource.Current.SetGroups(lGroups)
                            End If
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPOpportunities.Name

                        Dim lOpportunity As OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityOpportunityText)
                        If lOpportunity IsNot Nothing Then
                            If lOpportunity.Count = 0 Then
                                CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearOpportunities()
                            Else
                                EntityBindingSource.Current.SetOpportunities(lOpportunity)
                            End If
                            EntityChanged(EntityBindingSource, Nothing)
                        End If
                    Case UiTPUsers.Name

                        ' The Users tab passes the attached user list to Users.GetUsers and does
                        ' not call EntityChanged afterwards, so its grids are refreshed only by
                        ' the next current-item change.
                        Users.GetUsers(HostFramework, AttachedUserList, "Users")

                End Select
            Catch ex As Exception
                ' Any failure is logged and the click does nothing more, including when there is
                ' no binding source, no current item or no selected tab.
                LogError.Write(ex, "txtContact_ButtonClick")
            End Try

        End Sub

        ''' <summary>
        ''' Called by the binding source's CurrentItemChanged event, and called directly after a
        ''' picker changes the links.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            RefreshUI(sender)

        End Sub


        ''' <summary>
        ''' Pulls every linked list from the current sub-entity, rebinds all six grids and rewrites
        ''' the tab captions with counts. Any exception is logged and ends the refresh part-way
        ''' through, leaving grids that were already bound in their new state.
        ''' </summary>
        Private Sub RefreshUI(Optional ByVal sender As Object = Nothing)
            Try

                If EntityBindingSource Is Nothing Then Return

                If EntityBindingSource.Current Is Nothing Then Return

                ' All four getters are called on the current item cast to CustomSubEntityGallanex.
                ' A current item of another type therefore throws, and the refresh is logged and
                ' abandoned.
                Dim attachedGroups As GroupList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Nothing)
                Dim attachedCompanies As CompanyList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Nothing)
                Dim allUsers() As Act.Framework.Users.User

                ' The Users grid is bound to this array from HostFramework.Users, not to a list
                ' drawn from the current item.
                allUsers = HostFramework.Users.Users
                Dim attachedOpportunities As OpportunityList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(Nothing)

                AttachedContactAndUserList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing)

                ' The combined style removes the Users tab and shows the whole list on the
                ' Contacts grid. Any other style splits the combined list with the shared Users
                ' and Contacts helpers, one list for users and one for everything else.
                If Me.ACTUsersStyle = "Display Users With Contacts" Then
                    uiTabControlGallanex1.TabPages.Remove(UiTPUsers)
                    AttachedContactList = AttachedContactAndUserList
                Else
                    If AttachedContactAndUserList IsNot Nothing Then
                        AttachedUserList = Users.GetUserListRemoveContacts(HostApplication, HostFramework, AttachedContactAndUserList)
                        AttachedContactList = Contacts.GetContactListRemoveUsers(HostFramework, AttachedContactAndUserList)
                    End If
                End If


                ' Each list gets the framework's field descriptors of its own type before it is
                ' bound, so those fields are attached to the list the grid receives.
                If AttachedContactList IsNot Nothing Then
                    For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                        AttachedContactList.FieldDescriptors.Add(fd)
                    Next
                End If

                If AttachedUserList IsNot Nothing Then
                    For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                        AttachedUserList.FieldDescriptors.Add(fd)
                    Next
                End If


                If attachedCompanies IsNot Nothing Then

                    For Each fd As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                        attachedCompanies.FieldDescriptors.Add(fd)
                    Next
                End If

                If attachedGroups IsNot Nothing Then
                    For Each fd As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                        attachedGroups.FieldDescriptors.Add(fd)
                    Next
                End If

                If attachedOpportunities IsNot Nothing Then
                    For Each fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetMutableEntityFieldDescriptors
                        attachedOpportunities.FieldDescriptors.Add(fd)
                    Next

                End If
                ' An empty data member binds each grid to the list itself. A Nothing list is
                ' passed through as is.
                GridEX_Contacts.SetDataBinding(AttachedContactList, "")
                GridEX_Companies.SetDataBinding(attachedCompanies, "")
                GridEX_Groups.SetDataBinding(attachedGroups, "")
                GridEX_opps.SetDataBinding(attachedOpportunities, "")
                GridEX_Users.SetDataBinding(allUsers, "")
                GridEX_UsersContacts.SetDataBinding(AttachedUserList, "")

                ' RetrieveStructure runs only for a grid without a root table, so a layout that
                ' was already loaded or built is kept across refreshes.
                If GridEX_Contacts.RootTable Is Nothing Then GridEX_Contacts.RetrieveStructure()
                If GridEX_Companies.RootTable Is Nothing Then GridEX_Companies.RetrieveStructure()
                If GridEX_Groups.RootTable Is Nothing Then GridEX_Groups.RetrieveStructure()
                If GridEX_Users.RootTable Is Nothing Then GridEX_Users.RetrieveStructure()
                If GridEX_UsersContacts.RootTable Is Nothing Then GridEX_UsersContacts.RetrieveStructure()
                If GridEX_opps.RootTable Is Nothing Then GridEX_opps.RetrieveStructure()

                ' With no linked records the caption is padded to 20 characters. Otherwise it is
                ' padded to 13 and followed by the count: with 5 contacts and the default text
                ' this gives "Contacts     [ 5  ]   ". PadRight never truncates, so a count of
                ' three or more digits, or a caption longer than 13 characters, makes the tab
                ' wider.
                UiTPContacts.Text = _ACTEntityContactText.PadRight(20, " ")
                If AttachedContactList IsNot Nothing Then
                    If AttachedContactList.Count <> 0 Then
                        UiTPContacts.Text = _ACTEntityContactText.PadRight(13, " ") & "[ " & AttachedContactList.Count.ToString("d").PadRight(2, " ") & " ]" & "   "
                    End If
                End If
                UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(20, " ")
                If attachedCompanies IsNot Nothing Then
                    If attachedCompanies.Count <> 0 Then
                        UiTPCompanies.Text = _ACTEntityCompanyText.PadRight(13, " ") & "[ " & attachedCompanies.Count.ToString("d").PadRight(2, " ") & " ]" & "   "
                    End If
                End If
                UiTPGroups.Text = _ACTEntityGroupText.PadRight(20, " ")

                If attachedGroups IsNot Nothing Then
                    If attachedGroups.Count <> 0 Then
                        UiTPGroups.Text = _ACTEntityGroupText.PadRight(13, " ") & "[ " & attachedGroups.Count.ToString("d").PadRight(2, " ") & " ]" & "   "

                    End If
                End If

                UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(20, " ")
                If attachedOpportunities IsNot Nothing Then
                    If attachedOpportunities.Count <> 0 Then
                        UiTPOpportunities.Text = _ACTEntityOpportunityText.PadRight(13, " ") & "[ " & attachedOpportunities.Count.ToString("d").PadRight(2, " ") & " ]" & "   "
                    End If
                End If

                ' The Users caption uses a fixed label rather than a preference text, and follows
                ' the same padding scheme.
                UiTPUsers.Text = "Users                 "
                If AttachedUserList IsNot Nothing Then
                    If AttachedUserList.Count <> 0 Then
                        UiTPUsers.Text = "Users        [ " & AttachedUserList.Count.ToString("d").PadRight(2, " ") & " ]" & "   "
                    End If
                End If

                ' EmptyRows is turned on only for a grid whose list holds at least one record. A
                ' missing or empty list turns it off.
                If AttachedContactList Is Nothing Then
                    GridEX_Contacts.EmptyRows = False
                Else
                    GridEX_Contacts.EmptyRows = (AttachedContactList.Count > 0)
                End If
                If attachedCompanies Is Nothing Then
                    GridEX_Companies.EmptyRows = False
                Else
                    GridEX_Companies.EmptyRows = (attachedCompanies.Count > 0)
                End If
                If attachedGroups Is Nothing Then
                    GridEX_Groups.EmptyRows = False
                Else
                    GridEX_Groups.EmptyRows = (attachedGroups.Count > 0)
                End If

                If attachedOpportunities Is Nothing Then
                    GridEX_opps.EmptyRows = False
                Else
                    GridEX_opps.EmptyRows = (attachedOpportunities.Count > 0)
                End If

                If allUsers Is Nothing Then
                    GridEX_Users.EmptyRows = False
                Else
                    GridEX_Users.EmptyRows = (allUsers.Length > 0)
                End If

                If AttachedUserList Is Nothing Then
                    GridEX_UsersContacts.EmptyRows = False
                Else
                    GridEX_UsersContacts.EmptyRows = (AttachedUserList.Count > 0)
                End If
            Catch ex As Exception
                LogError.Write(ex, String.Concat("AttachedToList:RefreshUI"))
            End Try

        End Sub


        Private Sub GridEX_Users_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Users.LoadingRow

            Try
                ' For each data row, the user's ID is searched for among the contacts in
                ' AttachedUserList. A match is shown unchecked on a light gray background, and any
                ' other row is shown checked. When AttachedUserList is Nothing, rows keep their
                ' default state. The search is linear, so loading costs one comparison per row for
                ' each attached user.
                If e.Row.RowType = RowType.Record Then

                    If AttachedUserList Is Nothing Then

                    Else
                        Dim id As Guid = CType(e.Row.DataRow, Act.Framework.Users.User).ID
                        Dim isattached As Boolean = False
                        For Each user As Act.Framework.Contacts.Contact In AttachedUserList
                            If user.ID = id Then
                                isattached = True
                                Exit For
                            End If
                        Next

                        If isattached Then
                            e.Row.CheckState = RowCheckState.Unchecked
                            Dim fs As New GridEXFormatStyle()
                            fs.BackColor = Drawing.Color.LightGray
                            e.Row.RowStyle = fs
                        Else
                            e.Row.CheckState = RowCheckState.Checked
                        End If
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "GridEX_Users_LoadingRow")
            End Try

        End Sub
        Private Sub GridEX_UsersContacts_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_UsersContacts.LoadingRow

            Try

                ' Marks rows the same way as the Users grid. Here, though, the grid is bound to
                ' AttachedUserList itself, so while that list is set every row it binds finds its
                ' own ID and is shown unchecked and gray.
                If e.Row.RowType = RowType.Record Then

                    If AttachedUserList Is Nothing Then

                    Else
                        Dim id As Guid = CType(e.Row.DataRow, Act.Framework.Contacts.Contact).ID
                        Dim isattached As Boolean = False
                        For Each user As Act.Framework.Contacts.Contact In AttachedUserList
                            If user.ID = id Then
                                isattached = True
                                Exit For
                            End If
                        Next

                        If isattached Then
                            e.Row.CheckState = RowCheckState.Unchecked
                            Dim fs As New GridEXFormatStyle()
                            fs.BackColor = Drawing.Color.LightGray
                            e.Row.RowStyle = fs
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
        ''' Handles a link click in any of the six grids; the clicked cell's text decides the
        ''' action. Text containing "WWW" in any case opens as a web address or local path, and text
        ''' containing "@" starts an e-mail. An existing file or folder is opened. Anything else
        ''' opens the row's record in the host application. sender is late-bound, so every grid call
        ''' is resolved at run time.
        ''' </summary>
        Private Sub GridEX1_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Companies.LinkClicked, GridEX_Contacts.LinkClicked, GridEX_Groups.LinkClicked, GridEX_opps.LinkClicked, GridEX_Users.LinkClicked, GridEX_UsersContacts.LinkClicked

            Try
                ' Reads the field named by the current column's data member from the clicked row's
                ' data object. An empty cell returns Nothing and ends the handler.
                Dim table As String = sender.GetRow(sender.row).datarow.Fields(sender.currentcolumn.datamember.ToString, True)
                If table Is Nothing Then Exit Sub
                If table.ToUpper.IndexOf("WWW") <> -1 Then
                    Dim webAddress As Uri = Nothing
                    If Uri.TryCreate(table, UriKind.Absolute, webAddress) AndAlso webAddress.IsFile Then
                        If System.IO.Directory.Exists(table) OrElse (System.IO.File.Exists(table) AndAlso Not IsProgramFile(table)) Then Process.Start(table)
                    Else
                        If webAddress Is Nothing OrElse (webAddress.Scheme <> Uri.UriSchemeHttp AndAlso webAddress.Scheme <> Uri.UriSchemeHttps) Then
                            Uri.TryCreate("http://" & table, UriKind.Absolute, webAddress)
                        End If
                        If webAddress IsNot Nothing AndAlso (webAddress.Scheme = Uri.UriSchemeHttp OrElse webAddress.Scheme = Uri.UriSchemeHttps) Then
                            Process.Start(webAddress.AbsoluteUri)
                        End If
                    End If
                ElseIf table.IndexOf("@") <> -1 Then

                    ' E-mail goes through the host only when e-mail is available and the row is a
                    ' Contact.
                    If Act.UI.ActEnvironment.CanEmail() AndAlso TypeOf sender.GetRow(sender.Row).DataRow Is Act.Framework.Contacts.Contact Then
                        Dim subEntity As CustomSubEntityGallanex = Nothing
                        Dim alContact As Act.Framework.Contacts.Contact = Nothing
                        ' The contact to e-mail is taken from the current row of the grid that
                        ' raised the click, and is looked up again by its ID. Rows of other
                        ' types open a mailto link instead.
                        alContact = Contacts.GetContactByGuid(HostFramework, CType(sender.GetRow(sender.Row).DataRow, Act.Framework.Contacts.Contact).ID)

                        ' The looked-up contact is wrapped in a one-item list, the form
                        ' CreateEmailForContactList takes.
                        HostApplication.UIEmailManager.CreateEmailForContactList(HostFramework.Contacts.GetContactAsContactList(alContact))
                    Else

                        ' The mailto prefix lets the shell hand the address to the default mail
                        ' handler.
                        table = "mailto:" & table
                        Process.Start(table)

                    End If
                ElseIf System.IO.File.Exists(table) Then
                    ' An existing file is opened unless its extension is listed as a program
                    ' extension, as IsProgramFile decides.
                    If Not IsProgramFile(table) Then Process.Start(table)
                ElseIf System.IO.Directory.Exists(table) Then
                    Process.Start(table)
                Else
                    ' update is late-bound on the current item and runs before any record is
                    ' shown. If it throws, nothing is shown and the error is logged.
                    EntityBindingSource.Current.update()

                    'open to the link else and let APPfunctions show it
                    Dim dataitem = sender.GetRow(sender.row).datarow

                    ' The row's data type picks the view: Contact, Company, Group or Opportunity.
                    ' A row of any other type, such as a User from the Users grid, opens nothing.
                    If TypeOf dataitem Is Act.Framework.Contacts.Contact Then
                        ACTAPPFunctions.ShowContact( _
                            HostApplication, _
                            sender.GetRow(sender.row).datarow)

                    Else
                        dataitem = sender.GetRow(sender.row).datarow

                        If TypeOf dataitem Is Act.Framework.Companies.Company Then
                            ACTAPPFunctions.ShowCompany( _
                                HostApplication, _
                                sender.GetRow(sender.row).datarow)

                        Else
                            dataitem = sender.GetRow(sender.row).datarow

                            If TypeOf dataitem Is Act.Framework.Groups.Group Then
                                ACTAPPFunctions.ShowGroup( _
                                    HostApplication, _
                                    sender.GetRow(sender.row).datarow)

                            Else
                                dataitem = sender.GetRow(sender.row).datarow

                                If TypeOf dataitem Is Act.Framework.Opportunities.Opportunity Then
                                    ACTAPPFunctions.ShowOpportunity( _
                                        HostApplication, _
                                        sender.GetRow(sender.row).datarow)

                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GridEX1_LinkClicked")
            End Try
        End Sub

        ''' <summary>
        ''' Compares the file's extension with the semicolon list in the PATHEXT environment
        ''' variable, ignoring case and spaces around entries. With PATHEXT ".COM;.EXE;.BAT", a name
        ''' ending in ".exe" returns True and one ending in ".txt" returns False. A name with no
        ''' extension, or a missing PATHEXT, returns False.
        ''' </summary>
        Private Shared Function IsProgramFile(ByVal fileName As String) As Boolean
            Dim extension As String = System.IO.Path.GetExtension(fileName)
            Dim programExtensions As String = Environment.GetEnvironmentVariable("PATHEXT")
            If String.IsNullOrEmpty(extension) OrElse String.IsNullOrEmpty(programExtensions) Then Return False
            For Each programExtension As String In programExtensions.Split(";"c)
                If String.Equals(programExtension.Trim(), extension, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
        Private Sub UiContextMenu1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu1.CommandClick
            ' Maps each context-menu command key to its grid action. Keys without a case do
            ' nothing.
            Select Case e.Command.Key

                Case mnuCustomizeColumns.Key : OpenCustomizeColumns()
                Case mnuAppearances.Key : OpenAppearance()
                Case mnuExportto.Key : GridExExportClick()
                Case mnuExportToExcel.Key : Export2Excel()
                Case mnuGroupBy.Key : OpenGroupBy()
                Case mnuPrint.Key : OpenPrintPreview()
                Case mnuSort.Key : OpenSort()

            End Select
        End Sub

        Public Sub OpenPrintPreview()
            Try


                ' Previews the Contacts grid whatever tab is selected, using the entity
                ' preferences and the current database.
                GridExFunctions.PrintPreview(Me.ParentForm, GridEX_Contacts, PreferencesEntity, HostFramework.CurrentDatabase)
            Catch ex As Exception
                LogError.Write(ex, String.Concat("OpenPrintPreview"))
            End Try
        End Sub
        Public Sub OpenSort()
            Try
                Dim grd As Janus.Windows.GridEX.GridEX = Nothing

                ' Picks the grid on the selected tab. The Users/Contacts tab and any other
                ' unmatched tab fall back to the Contacts grid. OpenGroupBy, Export2Excel,
                ' GridExExportClick and OpenAppearance use the same mapping.
                Select Case uiTabControlGallanex1.SelectedTab.Name
                    Case UiTPCompanies.Name : grd = GridEX_Companies
                    Case UiTPContacts.Name : grd = GridEX_Contacts
                    Case UiTPGroups.Name : grd = GridEX_Groups
                    Case UiTPOpportunities.Name : grd = GridEX_opps
                    Case UiTPUsers.Name : grd = GridEX_Users
                    Case Else : grd = GridEX_Contacts
                End Select
                Dim _sort = New frmSort(ACTData.ACTTableName.TBL_CUSTOM, grd, Nothing)

                ' On OK the sort keys are replaced as a whole, then the grid refetches and
                ' redraws. Any other result leaves the sort unchanged.
                If _sort.ShowDialog = Windows.Forms.DialogResult.OK Then

                    grd.RootTable.SortKeys.Clear()
                    grd.RootTable.SortKeys.AddRange(_sort.GetSortKeys)
                    grd.Refetch()
                    grd.Refresh()

                End If
            Catch ex As Exception
                LogError.Write(ex, String.Concat("OpenSort"))

            End Try
        End Sub
        Public Sub OpenGroupBy()
            Try
                Dim grd As Janus.Windows.GridEX.GridEX = Nothing
                Select Case uiTabControlGallanex1.SelectedTab.Name
                    Case UiTPCompanies.Name : grd = GridEX_Companies
                    Case UiTPContacts.Name : grd = GridEX_Contacts
                    Case UiTPGroups.Name : grd = GridEX_Groups
                    Case UiTPOpportunities.Name : grd = GridEX_opps
                    Case UiTPUsers.Name : grd = GridEX_Users
                    Case Else : grd = GridEX_Contacts
                End Select
                Dim _grpby = New Gallanex.Common.GridEx.frmGroupBy(grd)

                ' Abort from the dialog clears all grouping, OK replaces the grouping with the
                ' chosen groups, and any other result changes nothing.
                Select Case _grpby.ShowDialog()
                    Case Windows.Forms.DialogResult.Abort ''cancel
                        grd.RootTable.Groups.Clear()
                        grd.Refetch()
                        grd.Refresh()
                    Case Windows.Forms.DialogResult.OK
                        grd.RootTable.Groups.Clear()
                        grd.RootTable.Groups.AddRange(_grpby.getGroups)
                        grd.Refetch()
                        grd.Refresh()
                End Select
            Catch ex As Exception
                LogError.Write(ex, String.Concat("OpenGroupBy"))
            End Try
        End Sub
        Public Sub Export2Excel()
            Try
                Dim grd As Janus.Windows.GridEX.GridEX = Nothing

                Select Case uiTabControlGallanex1.SelectedTab.Name
                    Case UiTPCompanies.Name : grd = GridEX_Companies
                    Case UiTPContacts.Name : grd = GridEX_Contacts
                    Case UiTPGroups.Name : grd = GridEX_Groups
                    Case UiTPOpportunities.Name : grd = GridEX_opps
                    Case UiTPUsers.Name : grd = GridEX_Users
                    Case Else : grd = GridEX_Contacts
                End Select

                ' The export always targets the same file name in Documents. The exporter's
                ' returned path is the one that gets opened.
                Dim filename As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & "export.xls"

                filename = GridExFunctions.ExportToExcelGridEXExporter(grd, filename)

                If File.Exists(filename) Then
                    ' Excel is started through late-bound COM automation. Dropping the reference
                    ' leaves the workbook open and visible to the user.
                    Dim m_app = CreateObject("Excel.Application")
                    m_app.Workbooks.Open(filename)
                    m_app.Visible = True
                    m_app = Nothing
                End If
            Catch ex As Exception
                ' Failures are logged. A file that cannot be written shows the still-open message,
                ' and any other failure shows its own message.
                LogError.Write(ex, "Export2Excel")
                If TypeOf ex Is IOException Then
                    MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
                Else
                    MessageBox.Show(ex.Message, "export", MessageBoxButtons.OK)
                End If
            End Try
        End Sub

        Public Sub GridExExportClick()
            Try
                Dim grd As Janus.Windows.GridEX.GridEX = Nothing

                Select Case uiTabControlGallanex1.SelectedTab.Name
                    Case UiTPCompanies.Name : grd = GridEX_Companies
                    Case UiTPContacts.Name : grd = GridEX_Contacts
                    Case UiTPGroups.Name : grd = GridEX_Groups
                    Case UiTPOpportunities.Name : grd = GridEX_opps
                    Case UiTPUsers.Name : grd = GridEX_Users
                    Case Else : grd = GridEX_Contacts
                End Select
                Dim filename As String = ""
                ' The export helper chooses the file. An existing result is opened with its
                ' associated program; otherwise nothing happens.
                filename = GridExFunctions.Export(grd, Nothing)

                If File.Exists(filename) Then
                    Process.Start(filename)
                End If


            Catch ex As Exception
                LogError.Write(ex, String.Concat("GridExExportClick"))
            End Try
        End Sub
        Private Sub OpenAppearance()
            Try
                Dim grd As Janus.Windows.GridEX.GridEX = Nothing

                Select Case uiTabControlGallanex1.SelectedTab.Name

                    Case UiTPCompanies.Name : grd = GridEX_Companies
                    Case UiTPContacts.Name : grd = GridEX_Contacts
                    Case UiTPGroups.Name : grd = GridEX_Groups
                    Case UiTPOpportunities.Name : grd = GridEX_opps
                    Case UiTPUsers.Name : grd = GridEX_Users
                    Case Else : grd = GridEX_Contacts
                End Select

                Dim Appearance = New Gallanex.Common.GridEx.frmAppearance
                Appearance.Grid = grd

                ' The dialog gets and returns plain text: Boolean True arrives as "TRUE" after
                ' ToUpper, and InheritableBoolean values likewise become "TRUE", "FALSE" or
                ' "DEFAULT".
                Appearance.ShowGroupByheader = grd.GroupByBoxVisible.ToString.ToUpper
                Appearance.ShowTotalRow = grd.TotalRow.ToString.ToUpper
                Appearance.ShowDialog(Me.ParentForm)
                ' The result of ShowDialog is not checked, so the values are applied and the
                ' layouts saved whichever way the dialog closed. Only the exact text "TRUE" turns
                ' a setting on, so a TotalRow that arrived as "DEFAULT" is written back as False.
                grd.GroupByBoxVisible = CBool(IIf(Appearance.ShowGroupByheader = "TRUE", True, False))
                If Appearance.ShowTotalRow = "TRUE" Then
                    grd.TotalRow = InheritableBoolean.True
                Else
                    grd.TotalRow = InheritableBoolean.False
                End If
                Savelayouts()
            Catch ex As Exception
                LogError.Write(ex, "OpenAppearance")
            End Try

        End Sub
        ''' <summary>
        ''' Prepares the selected tab's grid for the column chooser. Hidden columns are removed,
        ''' then a column for every framework field is added back hidden, so the chooser lists every
        ''' field while visible columns keep their settings. On OK the columns are sized to content
        ''' once and every layout is saved.
        ''' </summary>
        Private Sub OpenCustomizeColumns()
            Dim grd As Janus.Windows.GridEX.GridEX = Nothing

            Dim frm As Gallanex.Common.GridEx.frmSelectColumns
            Try
                Select Case uiTabControlGallanex1.SelectedTab.Name

                    Case UiTPCompanies.Name

                        Try

                            Dim hiddenCompanyColumns As New ArrayList
                            Dim companyofflist As New ArrayList
                            ' Keys are collected first and removed afterwards, so the column
                            ' collection is not changed while it is being enumerated.
                            For Each var As GridEXColumn In GridEX_Companies.RootTable.Columns
                                If var.Visible = False Then hiddenCompanyColumns.Add(var.Key)
                            Next

                            For Each var As String In hiddenCompanyColumns
                                GridEX_Companies.RootTable.Columns.Remove(var)
                            Next

                            ' Each helper call sits in its own Try, so a failure there is logged
                            ' and the chooser still opens on the grid.
                            CompaniesAddColumnsFromFieldDescriptorsV4(HostFramework, GridEX_Companies, False, False)

                        Catch ex As Exception
                            LogError.Write(ex, String.Concat("OpenCustomizeColumns.Companies.AddColumnsFromDatabase"))
                        End Try

                        grd = GridEX_Companies

                    Case UiTPContacts.Name

                        Try

                            Dim hiddenContactColumns As New ArrayList
                            Dim contactofflist As New ArrayList


                            For Each var As GridEXColumn In GridEX_Contacts.RootTable.Columns
                                If var.Visible = False Then hiddenContactColumns.Add(var.Key)
                            Next
                            For Each var As String In hiddenContactColumns
                                GridEX_Contacts.RootTable.Columns.Remove(var)
                            Next

                            ContactsAddColumnsFromFieldDescriptorsV4(HostFramework, GridEX_Contacts, False, False, True)

                        Catch ex As Exception
                            LogError.Write(ex, String.Concat("OpenCustomizeColumns.Contacts.AddColumnsFromDatabase"))
                        End Try

                        grd = GridEX_Contacts

                    Case UiTPGroups.Name

                        Try

                            Dim hiddenGroupColumns As New ArrayList
                            Dim groupofflist As New ArrayList
                            For Each var As GridEXColumn In GridEX_Groups.RootTable.Columns
                                If var.Visible = False Then hiddenGroupColumns.Add(var.Key)
                            Next

                            For Each var As String In hiddenGroupColumns
                                GridEX_Groups.RootTable.Columns.Remove(var)
                            Next
                            Groups.AddColumnsFromFieldDescriptors(HostFramework, GridEX_Groups, False)

                        Catch ex As Exception
                            LogError.Write(ex, String.Concat("OpenCustomizeColumns.Groups.AddColumnsFromDatabase"))
                        End Try


                        grd = GridEX_Groups

                    Case UiTPOpportunities.Name

                        Try

                            Dim opplist As New ArrayList
                            Dim oppofflist As New ArrayList
                            For Each var As GridEXColumn In GridEX_opps.RootTable.Columns
                                If var.Visible = False Then opplist.Add(var.Key)
                            Next
                            For Each var As String In opplist
                                GridEX_opps.RootTable.Columns.Remove(var)
                            Next
                            Opportunities.AddColumnsFromFieldDescriptors(HostFramework, GridEX_opps, False)

                        Catch ex As Exception
                            LogError.Write(ex, String.Concat("OpenCustomizeColumns.Opportunities.AddColumnsFromDatabase"))
                        End Try

                        grd = GridEX_opps

                    Case UiTPUsers.Name

                        Try

                            Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEX_Contacts, False, False)
                        Catch ex As Exception
                            LogError.Write(ex, String.Concat("OpenCustomizeColumns.Contacts.AddColumnsFromDatabase"))
                        End Try

                        grd = GridEX_Users

                    ' The Users/Contacts tab and any other unmatched tab land here and work on the
                    ' Contacts grid.
                    Case Else

                        'contactsattachedlist

                        Try

                            Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEX_Contacts, False, True)
                        Catch ex As Exception
                            LogError.Write(ex, String.Concat("OpenCustomizeColumns.Contacts.AddColumnsFromDatabase"))
                        End Try
                        grd = GridEX_Contacts

                End Select


                ' The chooser is given the host application, the grid and EntityName. Only an OK
                ' result leads to resizing and saving.
                frm = New Gallanex.Common.GridEx.frmSelectColumns(HostApplication, HostFramework)
                If frm.ShowDialog(Me.HostApplication, Nothing, grd, EntityName) = Windows.Forms.DialogResult.OK Then
                    ' Auto-resize is switched off while the columns are sized to their content.
                    ' DoEvents processes pending messages before the original auto-resize setting
                    ' is restored.
                    Dim lAutoColumn As Boolean = grd.ColumnAutoResize
                    grd.ColumnAutoResize = False
                    grd.AutoSizeColumns()
                    Windows.Forms.Application.DoEvents()
                    grd.ColumnAutoResize = lAutoColumn
                    Savelayouts()
                End If
            Catch ex As Exception
                LogError.Write(ex, String.Concat("OpenCustomizeColumns", " - ", LayoutFileNameandPath_Contacts))
            End Try

        End Sub
        Private Sub Savelayouts()
            Try
                ' Writes each grid's layout to its file, creating or overwriting it. A path that
                ' is still Nothing first gets the default made from the shared preference folder,
                ' EntityName and a per-grid suffix. All six checks run before any write, so one
                ' path longer than 248 characters stops the method and no layout is written at
                ' all.
                If LayoutFileNameandPath_Contacts Is Nothing Then LayoutFileNameandPath_Contacts = PreferencesNetwork.PreferenceFolderShared & EntityName & ".Contacts.AttachedList"
                If LayoutFileNameandPath_Contacts.Length > 248 Then Exit Sub
                If LayoutFileNameandPath_Companies Is Nothing Then LayoutFileNameandPath_Companies = PreferencesNetwork.PreferenceFolderShared & EntityName & ".Companies.AttachedList"
                If LayoutFileNameandPath_Companies.Length > 248 Then Exit Sub


                If LayoutFileNameandPath_Groups Is Nothing Then LayoutFileNameandPath_Groups = PreferencesNetwork.PreferenceFolderShared & EntityName & ".Groups.AttachedList"
                If LayoutFileNameandPath_Groups.Length > 248 Then Exit Sub
                If LayoutFileNameandPath_Opportunities Is Nothing Then LayoutFileNameandPath_Opportunities = PreferencesNetwork.PreferenceFolderShared & EntityName & ".Opportunities.AttachedList"
                If LayoutFileNameandPath_Opportunities.Length > 248 Then Exit Sub


                If LayoutFileNameandPath_Users Is Nothing Then LayoutFileNameandPath_Users = PreferencesNetwork.PreferenceFolderShared & EntityName & ".Users.AttachedList"
                If LayoutFileNameandPath_Users.Length > 248 Then Exit Sub

                If LayoutFileNameandPath_UsersContacts Is Nothing Then LayoutFileNameandPath_UsersContacts = PreferencesNetwork.PreferenceFolderShared & EntityName & ".UsersContacts.AttachedList"
                If LayoutFileNameandPath_UsersContacts.Length > 248 Then Exit Sub

                ' An exception from any save stops the saves after it and is logged once for the
                ' whole method.
                Dim fs As FileStream
                If LayoutFileNameandPath_Contacts IsNot Nothing Then
                    fs = New FileStream(LayoutFileNameandPath_Contacts, FileMode.Create)
                    GridEX_Contacts.SaveLayoutFile(fs)
                    fs.Close()
                End If


                If LayoutFileNameandPath_Companies IsNot Nothing Then
                    fs = New FileStream(LayoutFileNameandPath_Companies, FileMode.Create)
                    GridEX_Companies.SaveLayoutFile(fs)
                    fs.Close()
                End If
                If LayoutFileNameandPath_Groups IsNot Nothing Then
                    fs = New FileStream(LayoutFileNameandPath_Groups, FileMode.Create)
                    GridEX_Groups.SaveLayoutFile(fs)
                    fs.Close()
                End If
                If LayoutFileNameandPath_Opportunities IsNot Nothing Then
                    fs = New FileStream(LayoutFileNameandPath_Opportunities, FileMode.Create)
                    GridEX_opps.SaveLayoutFile(fs)
                    fs.Close()
                End If
                If LayoutFileNameandPath_Users IsNot Nothing Then
                    fs = New FileStream(LayoutFileNameandPath_Users, FileMode.Create)
                    GridEX_Users.SaveLayoutFile(fs)
                    fs.Close()
                End If
                If LayoutFileNameandPath_UsersContacts IsNot Nothing Then
                    fs = New FileStream(LayoutFileNameandPath_UsersContacts, FileMode.Create)
                    GridEX_UsersContacts.SaveLayoutFile(fs)
                    fs.Close()
                End If

            Catch ex As Exception
                LogError.Write(ex, String.Concat("SaveLayouts"))

            End Try
        End Sub
        Private Sub LoadLayouFiles()
            Try

                ' Rebuilds all six paths, replacing any earlier values. For an entity named
                ' Projects, the contacts layout is the shared folder followed by
                ' "Projects.Contacts.AttachedList". The folder text is joined as is, so it must
                ' end with its own separator.
                Dim lct As String = PreferencesNetwork.PreferenceFolderShared
                LayoutFileNameandPath_Contacts = lct & EntityName & ".Contacts.AttachedList"
                LayoutFileNameandPath_Companies = lct & EntityName & ".Companies.AttachedList"
                LayoutFileNameandPath_Groups = lct & EntityName & ".Groups.AttachedList"
                LayoutFileNameandPath_Opportunities = lct & EntityName & ".Opportunities.AttachedList"
                LayoutFileNameandPath_Users = lct & EntityName & ".Users.AttachedList"
                LayoutFileNameandPath_UsersContacts = lct & EntityName & ".UsersContacts.AttachedList"

                ' Each layout is loaded on its own. A missing file is skipped and an unreadable
                ' one is logged, so that grid keeps its current layout and the others still load.
                If File.Exists(LayoutFileNameandPath_Contacts) Then
                    Try
                        Using stream As FileStream = New FileStream(LayoutFileNameandPath_Contacts, FileMode.Open)
                            GridEX_Contacts.LoadLayoutFile(stream)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Contacts")
                    End Try
                End If

                If File.Exists(LayoutFileNameandPath_Companies) Then
                    Try
                        Using stream As FileStream = New FileStream(LayoutFileNameandPath_Companies, FileMode.Open)
                            GridEX_Companies.LoadLayoutFile(stream)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Companies")
                    End Try
                End If

                If File.Exists(LayoutFileNameandPath_Groups) Then
                    Try
                        Using stream As FileStream = New FileStream(LayoutFileNameandPath_Groups, FileMode.Open)
                            GridEX_Groups.LoadLayoutFile(stream)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Groups")
                    End Try
                End If

                If File.Exists(LayoutFileNameandPath_Opportunities) Then
                    Try
                        Using stream As FileStream = New FileStream(LayoutFileNameandPath_Opportunities, FileMode.Open)
                            GridEX_opps.LoadLayoutFile(stream)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Opportunities")
                    End Try
                End If


                If File.Exists(LayoutFileNameandPath_Users) Then
                    Try
                        Using stream As FileStream = New FileStream(LayoutFileNameandPath_Users, FileMode.Open)
                            GridEX_Users.LoadLayoutFile(stream)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.Users")
                    End Try
                End If

                If File.Exists(LayoutFileNameandPath_UsersContacts) Then
                    Try
                        Using stream As FileStream = New FileStream(LayoutFileNameandPath_UsersContacts, FileMode.Open)
                            GridEX_UsersContacts.LoadLayoutFile(stream)
                        End Using
                    Catch ex As Exception
                        LogError.Write(ex, "LoadLayouFiles.UsersContacts")
                    End Try
                End If

                ' Default styling is applied to every grid after the layouts, whether or not a
                ' file was loaded for it.
                GridExFunctions.GridExSetDefaultStyle(GridEX_Contacts)
                GridExFunctions.GridExSetDefaultStyle(GridEX_Companies)
                GridExFunctions.GridExSetDefaultStyle(GridEX_Groups)
                GridExFunctions.GridExSetDefaultStyle(GridEX_opps)
                GridExFunctions.GridExSetDefaultStyle(GridEX_Users)
                GridExFunctions.GridExSetDefaultStyle(GridEX_UsersContacts)
            Catch ex As Exception
                LogError.Write(ex, String.Concat("LoadLayouFiles"))
            End Try

        End Sub

        ''' <summary>
        ''' Makes sure a hidden CONTACTID column exists, then adds one column per contact field,
        ''' keyed by the field's name. Existing columns are reused, so a repeat call adds only
        ''' fields that are not yet present. Errors are rethrown so the caller logs them.
        ''' </summary>
        Private Sub ContactsAddColumnsFromFieldDescriptorsV4(ByVal HostFramework As ActFramework, ByVal grid As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean, ByVal lUpdateCaption As Boolean)
            Try


                GridExFunctions.GridExColumnCreate(grid, CType(1, Database.FieldDataType), "CONTACT", "CONTACTID", "CONTACTID", "CONTACTID", False)
                Dim f As Act.Framework.Contacts.ContactFieldDescriptor
                For Each f In HostFramework.Contacts.GetContactFieldDescriptors

                    GridExColumnCreateV4(grid, f.ACTFieldType, "TBL_CONTACT", f.Name, f.DisplayName, lVisible, lUpdateCaption)

                Next
            Catch ex As Exception
                Throw

            End Try
        End Sub
        ''' <summary>
        ''' Company counterpart of the contacts version. It adds a hidden COMPANYID column and then
        ''' one column per company field, and rethrows errors the same way.
        ''' </summary>
        Private Sub CompaniesAddColumnsFromFieldDescriptorsV4(ByVal HostFramework As ActFramework, ByVal grid As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)
            Try


                GridExFunctions.GridExColumnCreate(grid, CType(1, Database.FieldDataType), "COMPANY", "COMPANYID", "COMPANYID", "COMPANYID", False)
                Dim f As Act.Framework.Companies.CompanyFieldDescriptor
                For Each f In HostFramework.Companies.GetCompanyFieldDescriptors
                    GridExColumnCreateV4(grid, f.ACTFieldType, "TBL_COMPANY", f.Name, f.DisplayName, lVisible, lUpdateCaption)

                Next
            Catch ex As Exception
                Throw

            End Try
        End Sub

        ''' <summary>
        ''' Group version. Columns go through the shared GridExFunctions helper, with visibility
        ''' passed as the text of the Boolean.
        ''' </summary>
        Private Sub GroupsAddColumnsFromFieldDescriptorsV4(ByVal HostFramework As ActFramework, ByVal grid As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)
            Try


                GridExFunctions.GridExColumnCreate(grid, CType(1, Database.FieldDataType), "GROUP", "GROUPID", "GROUPID", "GROUPID", False)
                Dim f As Act.Framework.Groups.GroupFieldDescriptor
                For Each f In HostFramework.Groups.GetGroupFieldDescriptors
                    GridExFunctions.GridExColumnCreate(grid, f.ACTFieldType, "TBL_GROUP", f.Name, f.DisplayName, CStr(lVisible), lUpdateCaption)

                Next
            Catch ex As Exception
                Throw

            End Try
        End Sub

        ''' <summary>
        ''' Opportunity version. Columns are keyed by each descriptor's ColumnName rather than its
        ''' Name, and also go through the shared helper.
        ''' </summary>
        Private Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal grid As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)
            Try

                GridExFunctions.GridExColumnCreate(grid, CType(1, Database.FieldDataType), "OPPORTUNITY", "OPPORTUNITYID", "OPPORTUNITYID", "OPPORTUNITYID", False)
                Dim f As MutableEntityFieldDescriptor
                For Each f In HostFramework.Opportunities.GetFieldDescriptors
                    GridExFunctions.GridExColumnCreate(grid, f.ACTFieldType, "TBL_OPPORTUNITY", f.ColumnName, f.DisplayName, CStr(lVisible), lUpdateCaption)

                Next
            Catch ex As Exception
                Throw

            End Try
        End Sub

        ''' <summary>
        ''' Finds or creates the column keyed by DataMember, then sets its editor and data type from
        ''' the field type code. A new column is added at the end with caption, key, visibility and
        ''' a width chosen by type code, and 150 for any code not listed. An existing column gets
        ''' its caption replaced only when UpdateCaption is set, and can be made visible but never
        ''' hidden. On failure the error is logged and Nothing is returned.
        ''' </summary>
        Private Function GridExColumnCreateV4(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal ACTFieldType As Database.FieldDataType, ByVal tableName As String, ByVal DataMember As String, ByVal Caption As String, ByVal isVisible As Boolean, ByVal UpdateCaption As Boolean) As Janus.Windows.GridEX.GridEXColumn
            Try


                Dim newcolumn As GridEXColumn
                Dim IslayoutObjInserted As Boolean = False
                Const CONDESK = 75
                Const CONSIDE = 100
                ' IslayoutObjInserted is True only when this call had to create the root table.
                ' Sum aggregates and the image size are applied only then, so a grid that arrived
                ' with a layout keeps its own settings.
                If grid.RootTable Is Nothing Then grid.RootTable = New GridEXTable : IslayoutObjInserted = True

                newcolumn = grid.RootTable.Columns(DataMember)
                If newcolumn Is Nothing Then
                    'add column
                    newcolumn = New GridEXColumn

                    grid.RootTable.Columns.Insert(grid.RootTable.Columns.Count, newcolumn)
                    newcolumn.Caption = Caption
                    newcolumn.Key = DataMember
                    newcolumn.DataMember = DataMember
                    newcolumn.ShowInFieldChooser = True
                    newcolumn.Visible = isVisible
                    newcolumn.BoundMode = ColumnBoundMode.Bound

                    Select Case ACTFieldType
                        Case 13, 10 : newcolumn.Width = CONDESK
                        Case 12 : newcolumn.Width = CONSIDE
                        Case 11 : newcolumn.Width = 60
                        Case 15 : newcolumn.Width = 60
                        Case 8, 9 : newcolumn.Width = 60
                        Case 0 : newcolumn.Width = 65
                        Case 102
                            newcolumn.Width = 65
                            newcolumn.CheckBoxFalseValue = CShort(0)
                            newcolumn.CheckBoxTrueValue = CShort(1)
                        Case Else : newcolumn.Width = 150
                    End Select
                    If IslayoutObjInserted AndAlso ACTFieldType = 14 Then
                        newcolumn.BoundImageSize = New Size(100, 70)

                    End If
                Else
                    If UpdateCaption Then newcolumn.Caption = Caption
                    newcolumn.ShowInFieldChooser = True

                    ' Visibility is only ever raised here, which lets OpenCustomizeColumns add
                    ' fields hidden without hiding columns that are already shown.
                    If isVisible Then newcolumn.Visible = isVisible
                End If

                newcolumn.BoundMode = ColumnBoundMode.Bound

                ' This part runs for new and existing columns alike, so the editor and data type
                ' always follow the field type code. Format strings are written only when empty,
                ' so a format from a loaded layout is kept.
                Select Case ACTFieldType
                    Case 1, 2, 3, 4, 17
                        newcolumn.DataTypeCode = TypeCode.String
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.TextBox
                    Case 5
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.TextBox
                        newcolumn.AllowSort = False
                        newcolumn.HasValueList = False
                        newcolumn.DataTypeCode = TypeCode.String

                    Case 6, 16
                        newcolumn.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                        newcolumn.DataTypeCode = TypeCode.String
                    Case 10, 13
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                        newcolumn.DataTypeCode = TypeCode.DateTime
                        If newcolumn.FormatString.ToString = String.Empty Then newcolumn.FormatString = "d"
                    Case 12
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                        newcolumn.DataTypeCode = TypeCode.DateTime
                        If newcolumn.FormatString.ToString = String.Empty Then newcolumn.FormatString = "G"
                    Case 11
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                        newcolumn.DataTypeCode = TypeCode.DateTime
                        If newcolumn.FormatString.ToString = String.Empty Then newcolumn.FormatString = "t"

                    Case 8
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.TextBox
                        ' In this single-line If, the alignment, format and total format all
                        ' change only when the format string is empty, and both formats become the
                        ' currency format "c".
                        If newcolumn.FormatString.ToString = String.Empty Then newcolumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far : newcolumn.FormatString = "c" : newcolumn.TotalFormatString = "c"
                        If IslayoutObjInserted Then
                            If newcolumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then newcolumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        End If
                        newcolumn.DataTypeCode = TypeCode.Decimal

                    Case 9
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.TextBox
                        If newcolumn.FormatString.ToString = String.Empty Then
                            newcolumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                            newcolumn.FormatString = "G"
                            newcolumn.TotalFormatString = "G"
                        End If
                        If IslayoutObjInserted Then
                            If newcolumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then newcolumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        End If
                        newcolumn.DataTypeCode = TypeCode.Decimal


                    Case 7
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.TextBox
                        newcolumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

                        If IslayoutObjInserted Then
                            If newcolumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.None Then newcolumn.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        End If
                        newcolumn.DataTypeCode = TypeCode.Int32

                    ' Code 15 keeps only the width set for new columns and gets no editor or data
                    ' type here.
                    Case 15

                    Case 0

                        newcolumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.CheckBox

                        newcolumn.DataTypeCode = TypeCode.Boolean
                    Case 102

                        newcolumn.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
                        newcolumn.EditType = Janus.Windows.GridEX.EditType.CheckBox
                        newcolumn.CheckBoxFalseValue = CShort(0)
                        newcolumn.CheckBoxTrueValue = CShort(1)
                        newcolumn.DataTypeCode = TypeCode.Byte

                    Case 14
                        newcolumn.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                        newcolumn.AllowSort = False
                End Select
                ' Assigning the function name sets the return value. If an exception occurs before
                ' this line, the function returns Nothing.
                GridExColumnCreateV4 = newcolumn

            Catch ex As Exception
                LogError.Write(ex, String.Concat("ACTData:GridExColumnCreate"))

            End Try


        End Function


    End Class

End Namespace
