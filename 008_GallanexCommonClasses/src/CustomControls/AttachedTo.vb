' Shows, in a read-only text box, the ACT! contacts, companies, groups or opportunities linked to
' the current record of a bound custom sub-entity, or a field of that record's parent custom
' entity. A '...' button opens a picker to change the links, and a second button opens the linked
' records. HostFramework resolves the entity labels and the field descriptor for ACTTable and
' ACTField, so those two must be set first. EntityBindingSource routes CurrentItemChanged to
' RefreshUI and must be set before EntityManager, whose setter calls RefreshUI. Each attach
' routine writes the picker result, calls Update, then re-renders through EntityChanged.
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Global
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.UI
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework.Halo
Imports System.Drawing.Design
Imports Act.Shared.Collections
Imports Act.Framework.Activities
Imports Gallanex.Common.Classes.CommonFunctions
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities.GallanexEnumorators

Namespace CustomControls
    ''' <summary>
    ''' The class-level Editor attribute names the multiline string editor by its full
    ''' assembly-qualified name, so the designer loads it from System.Design. ToolboxBitmap reuses
    ''' the standard TextBox toolbox image.
    ''' </summary>
    <Localizable(True), Category("ACT!"), Description("ACT! Table "), _
        Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), ToolboxBitmap(GetType(TextBox)), Browsable(True)> _
    Public Class AttachedTo
        Inherits TextBox

#Region "Variables & Properites"
        ''' <summary>
        ''' These are captions handed to the company, group and opportunity pickers. The
        ''' HostFramework setter overwrites the contact, company, group and opportunity captions
        ''' with values from the preference store. The custom table caption is not replaced, and the
        ''' contact picker receives the literal "Contact" instead.
        ''' </summary>
        Private _ACTEntityContactText As String = "Contact"
        Private _ACTEntityGroupText As String = "Group"
        Private _ACTEntityCompanyText As String = "Company"
        Private _ACTEntityOpportunityText As String = "Opportunity"
        Private _ACTEntityCustomTableText As String = "CustomTable"

        Private _ACTVerifyContactWhenAdding As Boolean = True

        ''' <summary>
        ''' This is the key every Select Case in the class branches on. "Company", "Contact",
        ''' "Group" and "Opportunity" pick the built-in entity paths, and any other value is treated
        ''' as the name of a custom entity. The HostFramework setter and RefreshUI compare it
        ''' case-insensitively, but btn_Click and btnNav_Click compare it exactly. So a value like
        ''' "company" renders as companies but makes the buttons take the custom-entity path.
        ''' </summary>
        Private _ACTTable As String = "Contact"
        ''' <summary>
        ''' Passed with Multiline and ACTTableOrder to the list-text helpers in RefreshUI. It
        ''' therefore affects only the name-field rendering and the reordered contact list, not the
        ''' comma-joined field values.
        ''' </summary>
        Private _ACTTableDisplay As String = "Contacts and Users ( ACT! default)"
        Private _ACTTableOrder As String = "LastName"
        ''' <summary>
        ''' Both host references are read by the pickers and the navigation code. HostFramework is
        ''' also the gate for lazily loading EntityManagerParent.
        ''' </summary>
        Private _HostFramework As ActFramework
        Private _HostApplication As ActApplication

        ''' <summary>
        ''' Each flag is read at use time, so changing it takes effect on the next click or refresh.
        ''' ShowButton and ShowNavButton also toggle button visibility immediately.
        ''' </summary>
        Private _ShowButton As Boolean = True
        Private _ShowNavButton As Boolean = True
        Private _ShowContactAndCompany As Boolean = True
        Private _OpenPickerEmpty As Boolean = False
        Private _OpenPickerCompanyContacts As Boolean = False

        ''' <summary>
        ''' Used for showing records, switching list views and setting the application's current
        ''' record during navigation, and as the owner handed to the entity pickers.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostApplication() As ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As ActApplication)
                _HostApplication = value
            End Set
        End Property

        ''' <summary>
        ''' Field descriptors are resolved only when this setter runs. Changing ACTTable or ACTField
        ''' later does not re-resolve them, so assign HostFramework again after such a change.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                Try
                    ' _HostFramework is assigned before this block because EntityManagerParent,
                    ' read further down, only resolves a manager once HostFramework is set. Any
                    ' exception in this block is logged. The entity labels then keep their
                    ' built-in defaults and the field descriptors keep their earlier values.
                    PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)


                    ' The preference store built just above, from a folder under the user's
                    ' Personal folder, the workgroup supplemental path and the current database,
                    ' is also read later by AttachContacts. Each caption is replaced by whatever
                    ' the store returns for its key.
                    _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                    _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                    _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                    _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")

                    ' Each built-in branch first looks up the descriptor named by ACTField and
                    ' falls back to that entity's name field when the lookup returns Nothing. For
                    ' example, ACTTable "contact" with an ACTField that matches no contact field
                    ' ends with the "Contact" descriptor.
                    Select Case ACTTable.ToUpper
                        Case "Company".ToUpper
                            ACTCompanyFieldDescriptor = GetCompanyFieldDescriptorByANY(ACTField, HostFramework)
                            If ACTCompanyFieldDescriptor Is Nothing Then ACTCompanyFieldDescriptor = GetCompanyFieldDescriptorByANY("Company", HostFramework)
                        Case "Contact".ToUpper
                            ACTContactFieldDescriptor = GetContactFieldDescriptorByANY(ACTField, HostFramework)
                            If ACTContactFieldDescriptor Is Nothing Then ACTContactFieldDescriptor = GetContactFieldDescriptorByANY("Contact", HostFramework)
                        Case "Group".ToUpper
                            ACTGroupFieldDescriptor = GetGroupFieldDescriptorByANY(ACTField, HostFramework)
                            If ACTGroupFieldDescriptor Is Nothing Then ACTGroupFieldDescriptor = GetGroupFieldDescriptorByANY("Group Name", HostFramework)
                        Case "Opportunity".ToUpper
                            ACTOpportunityFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, ACTField)
                            If ACTOpportunityFieldDescriptor Is Nothing Then ACTOpportunityFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Opportunity Name")
                        ' For a custom entity, the descriptor is looked up on the parent entity's
                        ' manager. If EntityManagerParent cannot be resolved,
                        ' ACTCustomFieldDescriptor keeps its earlier value, and RefreshUI then
                        ' shows an empty text when that value is Nothing.
                        Case Else
                            If EntityManagerParent IsNot Nothing Then
                                ACTCustomFieldDescriptor = GetFieldDescriptorByANYString(ACTField, EntityManagerParent)
                            End If
                    End Select
                Catch ex As Exception
                    LogError.Write(ex, "AttachedTo:HostFramework")
                End Try

            End Set
        End Property

        ''' <summary>
        ''' The setter only stores the name. EntityManagerParent caches its manager the first time
        ''' it is read, so a later change of table keeps the earlier parent manager.
        ''' </summary>
        <TypeConverter(GetType(ACTTableTypeConverter))> _
        Public Property ACTTable() As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal value As String)
                _ACTTable = value
            End Set
        End Property

        ''' <summary>
        ''' The setter also toggles the '...' button at once, so the designer reflects the choice
        ''' without a refresh.
        ''' </summary>
        <Description("Show the picklist button on the text box."), _
         Category("Custom"), DefaultValue(True), Browsable(True)> _
        Public Property ShowButton() As Boolean
            Get
                Return _ShowButton
            End Get
            Set(ByVal value As Boolean)
                _ShowButton = value
                btn.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' The navigation button shares the right edge with the '...' button. Hiding it leaves a
        ''' gap beside that button, because MyBase_Resize positions both buttons regardless of their
        ''' visibility.
        ''' </summary>
        <Description("Show the navigation button on the text box."), _
        Category("Custom"), Browsable(True), DefaultValue(True)> _
        Public Property ShowNavButton() As Boolean
            Get
                Return _ShowNavButton
            End Get
            Set(ByVal value As Boolean)
                _ShowNavButton = value
                btnNav.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' Forwarded to GetContactsfromPicker from AttachContacts. The company, group, opportunity
        ''' and parent pickers ignore it.
        ''' </summary>
        <Description("Open the picker form with no contacts selected. ( Contact picker only.)"), _
        Category("Custom"), Browsable(True), DefaultValue(False)> _
        Public Property OpenPickerEmpty() As Boolean
            Get
                Return _OpenPickerEmpty
            End Get
            Set(ByVal value As Boolean)
                _OpenPickerEmpty = value
            End Set
        End Property

        ''' <summary>
        ''' Also forwarded only to GetContactsfromPicker, alongside OpenPickerEmpty.
        ''' </summary>
        <Description("Open the picker form displaying only contacts attached to the current companies attached."), _
        Category("Custom"), Browsable(True), DefaultValue(False)> _
        Public Property OpenPickerCompanyContacts() As Boolean
            Get
                Return _OpenPickerCompanyContacts
            End Get
            Set(ByVal value As Boolean)
                _OpenPickerCompanyContacts = value
            End Set
        End Property

        ''' <summary>
        ''' Read only by RefreshUI's contact branch. When true and ACTField is "Contact" or
        ''' "Contacts", the text comes from GetContactListText. When false, the branch joins
        ''' ACTContactFieldDescriptor values instead.
        ''' </summary>
        <Description("Show Contact [Company Name] pattern."), _
         Category("Custom"), Browsable(True), DefaultValue(True)> _
        Public Property ShowContactAndCompany() As Boolean
            Get
                Return _ShowContactAndCompany
            End Get
            Set(ByVal value As Boolean)
                _ShowContactAndCompany = value
            End Set
        End Property

        <TypeConverter(GetType(ACTTableDisplayConverter)), _
        Category("Custom"), DefaultValue("Contacts and Users ( ACT! default)"), Description("The display contents of the list"), Browsable(True)> _
        Public Property ACTTableDisplay() As String
            Get
                Return _ACTTableDisplay
            End Get
            Set(ByVal value As String)
                _ACTTableDisplay = value
            End Set
        End Property

        ''' <summary>
        ''' Together with ACTTableDisplay and Multiline, this is handed to the list-text helpers and
        ''' to ContactsListAttachedREOrder to order and format the rendered names.
        ''' </summary>
        <TypeConverter(GetType(ACTContactTableFieldList)), _
        Category("Custom"), DefaultValue("LastName"), Description("The display order of the list"), Browsable(True)> _
        Public Property ACTTableOrder() As String
            Get
                Return _ACTTableOrder
            End Get
            Set(ByVal value As String)
                _ACTTableOrder = value
            End Set
        End Property

        ''' <summary>
        ''' This is a constant that names the property holding the control's displayed value.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' The buttons are child controls of the text box itself. Their Click handlers are attached
        ''' in the constructor with AddHandler, not through Handles clauses.
        ''' </summary>
        Friend WithEvents btn As New Button
        Friend WithEvents btnNav As New Button
#End Region

#Region "Events"
        Delegate Sub CustomEventArgs()
        ''' <summary>
        ''' Because the event is Shared, a subscriber receives clicks from every instance of the
        ''' control, with no sender and no arguments. Both button handlers raise it before doing
        ''' their work.
        ''' </summary>
        Shared Event ButtonClick As CustomEventArgs
#End Region

#Region "Constructor Tasks & Custom Buttons"
        ''' <summary>
        ''' Both buttons are sized from the text box's default Height, each Height + 2 wide, and
        ''' placed flush against the right edge. The navigation button overlaps the '...' button by
        ''' three pixels.
        ''' </summary>
        Sub New()
            MyBase.New()

            btn.Text = "..."
            btn.Size = New Size(Me.Height + 2, Me.Height)
            btn.UseVisualStyleBackColor = True
            btn.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.Controls.Add(btn)
            btn.Location = New Point(Me.Width - btn.Width, 0)
            btn.Visible = True
            btn.BringToFront()

            btnNav.Text = "___"
            btnNav.Size = New Size(Me.Height + 2, Me.Height)
            btnNav.Font = New Font("Arial", 8, FontStyle.Italic, GraphicsUnit.Pixel)
            btnNav.ForeColor = Color.Blue
            btnNav.UseVisualStyleBackColor = True
            btnNav.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.Controls.Add(btnNav)
            btnNav.Location = New Point(Me.Width - btnNav.Width - btn.Width + 3, 0)
            btnNav.Visible = True
            btnNav.BringToFront()

            btn.Cursor = Cursors.Hand
            btnNav.Cursor = Cursors.Hand

            ' DesignMode is always false inside a constructor because the control is not yet
            ' sited. So this test does not stop the handlers from being attached when the designer
            ' creates the control.
            If Not Me.DesignMode Then
                AddHandler btn.Click, AddressOf btn_Click
                AddHandler btnNav.Click, AddressOf btnNav_Click
            End If
            ' Setting the width raises Resize, which re-runs the button layout in MyBase_Resize.
            ' For example, with Height 20 both buttons are 22 wide, the '...' button moves to x
            ' 278 and the navigation button to x 300 - 22 - 22 + 3 = 259. Turning TabStop off
            ' makes the Tab key skip the control.
            Me.Width = 300
            Me.TabIndex = 999
            Me.TabStop = False
        End Sub

        ''' <summary>
        ''' Called from the EntityManager setter, after RefreshUI has already enabled the control,
        ''' so the control stays enabled once a manager is bound.
        ''' </summary>
        Private Sub SetVisibleControls()
            Me.Enabled = True
        End Sub

        ''' <summary>
        ''' Opens the records linked to the current sub-entity record. Only the current item of
        ''' EntityBindingSource is read, and any exception is logged without reaching the user.
        ''' </summary>
        Public Sub btnNav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                Dim cea As New Gallanex.Common.Classes.CustomEventArgs
                ' Subscribers are notified before navigation starts. They receive nothing they
                ' could use to stop it.
                RaiseEvent ButtonClick()
                If cea.Cancel = True Then Exit Sub

                ' This comparison is case-sensitive, unlike RefreshUI, so ACTTable must match
                ' these spellings exactly to reach the built-in branches.
                Select Case ACTTable
                    Case "Company"
                        'Trap on No Valid records
                        Dim oCompanylist As CompanyList = EntityBindingSource.Current.GetCompanies(Nothing)

                        ' With zero linked companies nothing happens. With one, it becomes the
                        ' current company and its detail view opens. With several, the list view
                        ' opens and the whole list becomes the current company list. In contrast,
                        ' the contact, group and opportunity branches make only the first item
                        ' current.
                        If oCompanylist.Count = 0 Then
                        ElseIf oCompanylist.Count = 1 Then
                            'Directly Open the company if one record has been linked
                            HostApplication.ApplicationState.CurrentCompany = oCompanylist(0)
                            ACTAPPFunctions.ShowCompany(HostApplication, oCompanylist(0))
                        Else
                            'Open the company in listview if embedded records are present
                            HostApplication.UICompanyManager.ShowListView()
                            HostApplication.ApplicationState.CurrentCompanyList = oCompanylist
                        End If

                    ' The branch follows the same count rule as companies. With two or more
                    ' contacts, the list view opens and the first contact in the list becomes the
                    ' current one.
                    Case "Contact"
                        Dim oContactlist As ContactList = Nothing
                        'Trap on No Valid records
                        oContactlist = EntityBindingSource.Current.GetContacts(Nothing)
                        If oContactlist Is Nothing OrElse oContactlist.Count = 0 Then
                            Exit Sub
                        ElseIf oContactlist.Count = 1 Then
                            'Directly Open the contact if one record has been linked
                            HostApplication.ApplicationState.CurrentContact = oContactlist(0)
                            ACTAPPFunctions.ShowContact(HostApplication, oContactlist(0))
                        Else
                            'Open the contact in listview if embedded records are present
                            HostApplication.UIContactManager.ShowListView()
                            HostApplication.ApplicationState.CurrentContact = oContactlist(0)
                        End If

                    Case "Group"
                        Dim oGrouplist As GroupList = Nothing
                        'Trap on No Valid records
                        oGrouplist = EntityBindingSource.Current.GetGroups(Nothing)
                        If oGrouplist Is Nothing OrElse oGrouplist.Count = 0 Then
                            Exit Sub
                        ElseIf oGrouplist.Count = 1 Then
                            'Directly Open the group if one record has been linked
                            HostApplication.ApplicationState.CurrentGroup = oGrouplist(0)
                            ACTAPPFunctions.ShowGroup(HostApplication, oGrouplist(0))
                        Else
                            'Open the group in listview if embedded records are present
                            HostApplication.UIGroupManager.ShowListView()
                            HostApplication.ApplicationState.CurrentGroup = oGrouplist(0)
                        End If

                    Case "Opportunity"
                        Dim oOpportunitylist As OpportunityList = Nothing
                        'Trap on No Valid records
                        oOpportunitylist = EntityBindingSource.Current.GetOpportunities(Nothing)
                        If oOpportunitylist Is Nothing OrElse oOpportunitylist.Count = 0 Then
                            Exit Sub
                        ElseIf oOpportunitylist.Count = 1 Then
                            'Directly Open the opportunity if one record has been linked
                            HostApplication.ApplicationState.CurrentOpportunity = oOpportunitylist(0)
                            ACTAPPFunctions.ShowOpportunity(HostApplication, oOpportunitylist(0))
                        Else
                            'Open the opportunity in listview if embedded records are present
                            HostApplication.UIOpportunityManager.ShowListView()
                            HostApplication.ApplicationState.CurrentOpportunity = oOpportunitylist(0)
                        End If

                    ' For a custom entity, the parent link lives in two fields of the sub-entity
                    ' record, ParentEntityID and ParentEntityName, both resolved by alias from
                    ' EntityManager.
                    Case Else
                        'Handle any other ACT Table ie. CustomEntites
                        Dim ParentEntityid As String = String.Empty
                        Dim ParentEntityName As String = String.Empty
                        ParentEntityid = CType(EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                        ParentEntityName = CType(EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                        ' In VB, a Nothing string compares equal to String.Empty with =, so a
                        ' field that was never set also produces the message.
                        If ParentEntityid = String.Empty Or ParentEntityName = String.Empty Then
                            MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        ' The Guid constructor throws on text that is not a valid GUID. The Catch
                        ' below logs such a failure and the click does nothing visible.
                        Dim guid_ParentID As New Guid(ParentEntityid)
                        ' The parent record is fetched through EntityManagerParent, whose type
                        ' comes from ACTTable, not from the stored ParentEntityName. When no
                        ' record matches, the click does nothing.
                        Dim CustomSubEntityGallanex As CustomSubEntityGallanex = GetCustomSubEntityByGuid(guid_ParentID, EntityManagerParent)
                        If CustomSubEntityGallanex IsNot Nothing Then
                            ' The parent record opens in the item edit form in browse mode, with
                            ' the normal custom sub-entity tab layout.
                            SubEntityItemEdit(HostApplication, HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Browse, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Normal_CustomSubEntity, CustomSubEntityGallanex, Nothing, EntityManagerParent)
                        End If

                End Select

            Catch ex As Exception
                LogError.Write(ex, "btnNav_Click")
            End Try
        End Sub

        ''' <summary>
        ''' Dispatches to the attach routine for ACTTable, using the same case-sensitive names as
        ''' btnNav_Click. Unknown names go to AttachToParent.
        ''' </summary>
        Public Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                Dim cea As New Gallanex.Common.Classes.CustomEventArgs
                RaiseEvent ButtonClick()
                If cea.Cancel = True Then Exit Sub

                Select Case ACTTable
                    Case "Company"
                        AttachCompanies(HostFramework)
                    Case "Contact"
                        AttachContacts()
                    Case "Group"
                        AttachGroups(HostFramework)
                    Case "Opportunity"
                        AttachOpportunity(HostFramework)
                    Case Else
                        AttachToParent()

                End Select

                'Refresh the entire UI
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    ' This runs only when the control sits on the sub-entity item edit form, so
                    ' the whole form redraws. The attach routines have already refreshed this text
                    ' box through EntityChanged or RefreshUI.
                    CType(Me.FindForm, frmSubEntityItemEditGallanex).RefreshUI()
                End If

            Catch ex As Exception
                LogError.Write(ex, "txtAttachedTo_ButtonClick")
            End Try
        End Sub

        ''' <summary>
        ''' Lets the user pick contacts for the current record, then writes them back. Without a
        ''' binding source it returns at once, with nothing opened.
        ''' </summary>
        Private Sub AttachContacts()
            Try
                If EntityBindingSource Is Nothing Then Exit Sub
                Dim ExtendedPickerForm As Boolean = False
                ' The extended picker is used only when the stored preference equals the text
                ' "TRUE". A store that is still Nothing, because HostFramework was never set,
                ' keeps the standard picker.
                If PreferencesNetwork IsNot Nothing Then ExtendedPickerForm = IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False)

                'Perform picker.
                Dim oContactList As ContactList = GetContactsfromPicker(HostApplication, HostFramework, EntityBindingSource.Current, "Contact", ExtendedPickerForm, OpenPickerEmpty, OpenPickerCompanyContacts)

                ' A Nothing result leaves the record untouched and skips Update and the refresh.
                ' An empty list clears every linked contact, and any other list replaces the links
                ' through SetContacts.
                If oContactList IsNot Nothing Then
                    If oContactList.Count = 0 Then
                        'If nothing is selected on the dialog clear the current/existing records from the custom entity
                        EntityBindingSource.Current.ClearContacts()
                    Else
                        'If records are selected, but the the existing records if different
                        EntityBindingSource.Current.SetContacts(oContactList)
                    End If

                    ' Update persists the new links before the activity lists and the text are
                    ' rebuilt from them.
                    EntityBindingSource.Current.Update()

                    ' On the activities variant of the edit form, the same picked list feeds both
                    ' the user list and the non-user list, so those lists follow the new links
                    ' without reloading the record.
                    If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                        'Update the picklist on the activity tab of a custom SubEntity form.
                        CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).SetUserList(oContactList)
                        CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).SetNonUsersList(oContactList)
                    End If

                    'Looks like this code wont reflect all record updates
                    'so force the entitychanged event.
                    EntityChanged(EntityBindingSource, Nothing)
                End If
            Catch ex As Exception
                LogError.Write(ex, "txtContact_ButtonClick")
            End Try
        End Sub

        ''' <summary>
        ''' Follows the same Nothing / empty / replace rule as AttachContacts, using the opportunity
        ''' caption loaded from preferences as the picker's label.
        ''' </summary>
        Private Sub AttachOpportunity(ByVal HostFramework As ActFramework)
            Try
                If EntityBindingSource Is Nothing Then Exit Sub
                'Berform picker.
                Dim oOpportunityList As OpportunityList = GetOpportunitiesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityOpportunityText)
                If oOpportunityList IsNot Nothing Then
                    ' An empty selection removes all linked opportunities. It is still followed by
                    ' Update and a refresh, so the text box ends up empty.
                    If oOpportunityList.Count = 0 Then
                        'If nothing is selected on the dialog clear the current/existing records from the custom entity
                        EntityBindingSource.Current.ClearOpportunities()
                    Else
                        'If records are selected, but the the existing records if different
                        EntityBindingSource.Current.SetOpportunities(oOpportunityList)
                    End If
                    EntityBindingSource.Current.Update()
                    'Looks like this code wont reflect all record updates
                    'so force the entitychanged event.
                    EntityChanged(EntityBindingSource, Nothing)
                End If
            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")
            End Try
        End Sub

        ''' <summary>
        ''' Follows the same flow as AttachOpportunity, with GetGroupsFromPicker, ClearGroups and
        ''' SetGroups and the group caption as the picker label.
        ''' </summary>
        Private Sub AttachGroups(ByVal HostFramework As ActFramework)
            Try
                If EntityBindingSource Is Nothing Then Exit Sub
                'Berform picker.
                Dim oGroupList As GroupList = GetGroupsFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityGroupText)
                If oGroupList IsNot Nothing Then
                    If oGroupList.Count = 0 Then
                        'If nothing is selected on the dialog clear the current/existing records from the custom entity
                        EntityBindingSource.Current.ClearGroups()
                    Else
                        'If records are selected, but the the existing records if different
                        EntityBindingSource.Current.SetGroups(oGroupList)
                    End If
                    EntityBindingSource.Current.Update()
                    'Looks like this code wont reflect all record updates
                    'so force the entitychanged event.
                    EntityChanged(EntityBindingSource, Nothing)
                End If
            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick")
            End Try
        End Sub

        ''' <summary>
        ''' Follows the same flow again for companies, with the company caption from preferences as
        ''' the picker label.
        ''' </summary>
        Private Sub AttachCompanies(ByVal HostFramework As ActFramework)
            Try
                If EntityBindingSource Is Nothing Then Exit Sub

                'Berform picker.
                Dim oCompanyList As CompanyList = GetCompaniesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityCompanyText)
                If oCompanyList IsNot Nothing Then
                    If oCompanyList.Count = 0 Then
                        'If nothing is selected on the dialog clear the current/existing records from the custom entity
                        EntityBindingSource.Current.ClearCompanies()
                    Else
                        'If records are selected, but the the existing records if different
                        EntityBindingSource.Current.SetCompanies(oCompanyList)
                    End If
                    EntityBindingSource.Current.Update()
                    'Looks like this code wont reflect all record updates
                    'so force the entitychanged event.
                    EntityChanged(EntityBindingSource, Nothing)
                End If
            Catch ex As Exception
                LogError.Write(ex, "txtCompany_ButtonClick")
            End Try
        End Sub

        ''' <summary>
        ''' Links the current sub-entity record to a record of the custom entity named by ACTTable.
        ''' The cursor shown before the call is put back once the dialog path completes.
        ''' </summary>
        Private Sub AttachToParent()
            Try
                Dim preCursor As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                Dim bNewPicker As Boolean = True
                If bNewPicker Then
                    ' The Using block disposes the picker form on every exit from the block,
                    ' including a Return or an exception.
                    Using frmEntity As New frmEntityPicker(HostApplication, HostFramework, ACTTableName.CustomEntity, ACTTable, Nothing, False, HostApplicationType.None)
                    Dim DR As DialogResult = frmEntity.ShowDialog()

                    If DR = DialogResult.OK Then
                        ' Only the first selected entity is stored. Its ID is written as text into
                        ' the ParentEntityID field, which is the form that btnNav_Click and
                        ' RefreshUI later parse back with New Guid.
                        EntityIDFieldDescriptor.SetValue(EntityBindingSource.Current, DirectCast(frmEntity.SelectedEntityList(0), MutableEntity).ID.ToString)
                        ' The name field receives ACTTable, the entity type, not a display name of
                        ' the chosen record. RefreshUI and btnNav_Click only test this field for
                        ' emptiness.
                        EntityNameFieldDescriptor.SetValue(EntityBindingSource.Current, ACTTable)

                        ' The control redraws itself here. The form-level refresh in btn_Click
                        ' runs after this returns.
                        RefreshUI(Nothing)
                    ElseIf DR = DialogResult.Abort Then
                        ' An Abort result from the picker shows an information message and leaves
                        ' the record unchanged.
                        MessageBox.Show("Not implemented at this time.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                    End Using
                Else
                    Dim SelectEntityAndSubItemForm As New frmSelectEntityAndSubItem(HostApplication, HostFramework, PreferencesNetwork, ACTTable)
                    If SelectEntityAndSubItemForm.ShowDialog(HostApplication) = System.Windows.Forms.DialogResult.OK Then
                        If SelectEntityAndSubItemForm.GetSelectedParentEntityName = String.Empty Then
                            MessageBox.Show("You must select at least one.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            EntityIDFieldDescriptor.SetValue(EntityBindingSource.Current, SelectEntityAndSubItemForm.GetSelectedParentEntityID.ToString)
                            EntityNameFieldDescriptor.SetValue(EntityBindingSource.Current, SelectEntityAndSubItemForm.GetSelectedParentEntityName.ToString)

                            RefreshUI(Nothing)
                        End If
                    End If
                End If

                Cursor.Current = preCursor
            Catch ex As PermissionDeniedException
                ' A permission error is shown to the user, while any other error is only logged.
                MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As Exception
                LogError.Write(ex, "AttachToParent")
            End Try
        End Sub

        ''' <summary>
        ''' This keeps both buttons pinned to the right edge, two pixels above the top, after any
        ''' size change. For example, at Width 300 with 22-pixel buttons, the '...' button sits at
        ''' (278, -2) and the navigation button at (259, -2).
        ''' </summary>
        Public Sub MyBase_Resize() Handles MyBase.Resize
            btn.Location = New Point(Me.Width - btn.Width, -2)
            btnNav.Location = New Point(Me.Width - btnNav.Width - btn.Width + 3, -2)
        End Sub
#End Region

#Region "Required Interface Methods and Variables"
        ''' <summary>
        ''' The store stays Nothing until the HostFramework setter creates it. AttachContacts checks
        ''' for that before reading it.
        ''' </summary>
        Dim PreferencesNetwork As Preferences_Impact = Nothing
        Private _EntityName As String = String.Empty

        ''' <summary>
        ''' Reads back as ACTTable. A value assigned here is kept in _EntityName, which the getter
        ''' does not return.
        ''' </summary>
        <Browsable(True), TypeConverter(GetType(ACTTableTypeConverterWithEntity)), _
        Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return ACTTable
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a non-null manager renders the text at once. EntityBindingSource must already
        ''' be set, because RefreshUI reads its Current item outside its Try block.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                ' Assigning Nothing neither clears the text nor disables the control. It only
                ' makes later RefreshUI calls return early.
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                    SetVisibleControls()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The parent entity's manager is loaded lazily by ACTTable name, only once HostFramework
        ''' is set, and then cached. An explicit assignment replaces the cached value.
        ''' </summary>
        Private _EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityManagerParent() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                ' Reading this before HostFramework is set returns Nothing without caching. The
                ' lookup is retried on the next read.
                If HostFramework IsNot Nothing Then
                    If _EntityManagerParent Is Nothing Then _EntityManagerParent = GetEntityManager(HostFramework, ACTTable)
                End If

                Return _EntityManagerParent
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerParent = value
            End Set
        End Property

        ''' <summary>
        ''' Subscribes the control to record changes on the source, so moving to another record
        ''' re-renders the text.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value

                If value IsNot Nothing Then
                    ' Removing before adding keeps a single subscription when the same source is
                    ' assigned twice, so RefreshUI does not run twice per change.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If

                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        ''' <summary>
        ''' This reads through EntityDescriptor, which must be assigned first.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

#End Region

#Region "Interface Properities"
        Dim _EntityDescriptor As CustomEntityDescriptor
        Dim _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Dim _EntityBindingSource As BindingSource
        Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Dim _EntityIcon As System.Drawing.Icon
        Dim _EntityBitMap As Bitmap

        Dim _EntityIDFieldDescriptor As CustomEntityFieldDescriptor = Nothing
        Dim _EntityNameFieldDescriptor As CustomEntityFieldDescriptor = Nothing

        ''' <summary>
        ''' Resolved lazily from the sub-entity's own manager, not the parent's, by the alias
        ''' "ParentEntityID". It stays Nothing until EntityManager is set, and is retried on each
        ''' read until the lookup succeeds.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityIDFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                If EntityManager IsNot Nothing Then
                    If _EntityIDFieldDescriptor Is Nothing Then
                        _EntityIDFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                    End If
                End If
                Return _EntityIDFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _EntityIDFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Resolved the same way, by the alias "ParentEntityName". Together with the ID field, it
        ''' holds the link to the parent custom entity record.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityNameFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                If EntityManager IsNot Nothing Then
                    If _EntityNameFieldDescriptor Is Nothing Then
                        _EntityNameFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                    End If
                End If
                Return _EntityNameFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _EntityNameFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' The default matches the contact name field, so a contact-table control with no change
        ''' renders through GetContactListText when ShowContactAndCompany is on.
        ''' </summary>
        Dim _ACTField As String = "Contact"
        <Category("Custom"), Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList)), _
            Description("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value

            End Set
        End Property

        ''' <summary>
        ''' The security list is only stored and returned here. Its editor supplies the value at
        ''' design time.
        ''' </summary>
        Private _ACTSecurity As String = String.Empty
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor)), Browsable(True), _
            Category("ACT!"), Description("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value

            End Set
        End Property

        ''' <summary>
        ''' The same backing field is also returned by FieldDescriptor.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' The HostFramework setter fills these descriptors. RefreshUI reads them when ACTField is
        ''' not the entity's name field, and joins their values across the linked records.
        ''' </summary>
        Private _ACTContactFieldDescriptor As ContactFieldDescriptor
        <Browsable(False)> _
        Public Property ACTContactFieldDescriptor() As ContactFieldDescriptor
            Get
                Return _ACTContactFieldDescriptor
            End Get
            Set(ByVal value As ContactFieldDescriptor)
                _ACTContactFieldDescriptor = value
            End Set
        End Property

        Private _ACTCompanyFieldDescriptor As CompanyFieldDescriptor
        <Browsable(False)> _
        Public Property ACTCompanyFieldDescriptor() As CompanyFieldDescriptor
            Get
                Return _ACTCompanyFieldDescriptor
            End Get
            Set(ByVal value As CompanyFieldDescriptor)
                _ACTCompanyFieldDescriptor = value
            End Set
        End Property

        Private _ACTGroupFieldDescriptor As GroupFieldDescriptor
        <Browsable(False)> _
        Public Property ACTGroupFieldDescriptor() As GroupFieldDescriptor
            Get
                Return _ACTGroupFieldDescriptor
            End Get
            Set(ByVal value As GroupFieldDescriptor)
                _ACTGroupFieldDescriptor = value
            End Set
        End Property

        Private _ACTOpportunityFieldDescriptor As MutableEntityFieldDescriptor
        <Browsable(False)> _
        Public Property ACTOpportunityFieldDescriptor() As MutableEntityFieldDescriptor
            Get
                Return _ACTOpportunityFieldDescriptor
            End Get
            Set(ByVal value As MutableEntityFieldDescriptor)
                _ACTOpportunityFieldDescriptor = value
            End Set
        End Property

        Private _ACTCustomFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)> _
        Public Property ACTCustomFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTCustomFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTCustomFieldDescriptor = value
            End Set
        End Property

        Private _ACTFieldType As FieldDataType
        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        Dim _ACTBindable As Boolean = True
        <Browsable(False), Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' The flag is stored as a Boolean but exposed as a String. VB converts "True" and "False"
        ''' in both directions, and any other text throws InvalidCastException on assignment.
        ''' </summary>
        Dim _ACTisRemovable As Boolean = True
        <TypeConverter(GetType(DesignerTypeConverter)), Browsable(False), Category("ACT!"), _
        Description("Can the end-user remove this control from the form."), _
        DefaultValue(True)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the same field as ACTFieldDescriptor, and the setter discards the
        ''' value it is given.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

            End Set
        End Property

        ''' <summary>
        ''' This always returns Nothing, and the value assigned is discarded.
        ''' </summary>
        Public Property ButtonStyle() As String
            Get
                Return Nothing
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        ''' <summary>
        ''' Only colours change here, not the Enabled property. False copies the parent's
        ''' background, so the control must already have a Parent, and true restores white.
        ''' </summary>
        Dim _isEnabled As Boolean = True
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value

                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' This stores the flag and repaints, leaving the Visible property as it is.
        ''' </summary>
        Dim _isVisible As Boolean = True
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        Dim _tooltip As String = String.Empty
        <Browsable(True), Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

        ''' <summary>
        ''' Places each overlay image at the bottom-right of the clip rectangle. For example, a
        ''' 300x20 clip with a 16x16 image draws at (284, 4).
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If

            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If

        End Sub
#End Region

#Region "Custom Code"
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                Dim tmpstr As String = ""

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds Text from the current record of EntityBindingSource, following the table and
        ''' field chosen by ACTTable and ACTField. Any exception inside the Select clears Text and
        ''' is logged with the table name.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            ' Without a sub-entity manager the existing text stays as it is. This is the state
            ' before the host assigns EntityManager.
            If EntityManager Is Nothing Then Exit Sub
            Me.Enabled = True
            ' The text box is always read-only once bound, so its content changes only through the
            ' pickers and this method.
            Me.ReadOnly = True

            If EntityBindingSource.Current Is Nothing Then
                Text = String.Empty
            Else
                Try
                    Dim type As String = ACTTable.ToUpper
                    Select Case type
                        Case "Group".ToUpper
                            ' When ACTField is the group name field, the helper formats the names
                            ' using Multiline, ACTTableDisplay and ACTTableOrder. Any other field
                            ' is joined from ACTGroupFieldDescriptor values.
                            If ACTField.ToUpper = "Group Name".ToUpper Then
                                Dim oGroupFieldDescriptor As GroupFieldDescriptor
                                ' The name descriptor is found by data member first, with the
                                ' display name "Group Name" as a fallback.
                                oGroupFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                                If oGroupFieldDescriptor Is Nothing Then oGroupFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")

                                'Get a sorted list.
                                Dim sortCriteria() As SortCriteria = New SortCriteria(0) {New SortCriteria(oGroupFieldDescriptor, ListSortDirection.Descending)}
                                If EntityBindingSource.Current.GetGroups(sortCriteria) IsNot Nothing Then
                                    Text = GetGroupListText(HostFramework, EntityBindingSource.Current.GetGroups(sortCriteria), _
                                                        Multiline, ACTTableDisplay, ACTTableOrder)
                                Else
                                    Text = String.Empty
                                End If

                            Else
                                ' Records are sorted descending on the chosen field before
                                ' joining. For example, values Alpha and Beta render as "Beta,
                                ' Alpha".
                                Dim sortCriteria() As SortCriteria = New SortCriteria(0) {New SortCriteria(ACTGroupFieldDescriptor, ListSortDirection.Descending)}

                                If ACTGroupFieldDescriptor IsNot Nothing Then
                                    If EntityBindingSource.Current.GetGroups(sortCriteria) IsNot Nothing Then
                                        Dim txt As String = String.Empty
                                        Dim o As Group
                                        For Each o In EntityBindingSource.Current.GetGroups(sortCriteria)
                                            ' The separator is added only after the first value.
                                            ' For example, values A, B and C build "A", then "A,
                                            ' B", then "A, B, C".
                                            txt += IIf(txt = String.Empty, "", ", ") + ACTGroupFieldDescriptor.GetValue(o).ToString
                                        Next
                                        Text = txt
                                    Else
                                        Text = String.Empty
                                    End If
                                Else
                                    Text = String.Empty
                                End If
                            End If

                        Case "Company".ToUpper
                            ' This mirrors the group branch, with the data member
                            ' "TBL_COMPANY.NAME" and the display name "Company" as the fallback
                            ' lookup.
                            If ACTField.ToUpper = "Company".ToUpper Then
                                Dim oCompanyFieldDescriptor As CompanyFieldDescriptor
                                oCompanyFieldDescriptor = GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                                If oCompanyFieldDescriptor Is Nothing Then oCompanyFieldDescriptor = GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")

                                'Get a sorted list.
                                Dim sortCriteria() As SortCriteria = New SortCriteria(0) {New SortCriteria(oCompanyFieldDescriptor, ListSortDirection.Descending)}
                                If EntityBindingSource.Current.GetCompanies(sortCriteria) IsNot Nothing Then
                                    Text = GetCompanyListText(HostFramework, EntityBindingSource.Current.GetCompanies(sortCriteria), _
                                                        Multiline, ACTTableDisplay, ACTTableOrder)
                                Else
                                    Text = String.Empty
                                End If

                            Else
                                Dim sortCriteria() As SortCriteria = New SortCriteria(0) {New SortCriteria(ACTCompanyFieldDescriptor, ListSortDirection.Descending)}
                                If ACTCompanyFieldDescriptor IsNot Nothing Then
                                    If EntityBindingSource.Current.GetCompanies(sortCriteria) IsNot Nothing Then
                                        Dim txt As String = String.Empty
                                        Dim o As Company
                                        For Each o In EntityBindingSource.Current.GetCompanies(sortCriteria)
                                            txt += IIf(txt = String.Empty, "", ", ") + ACTCompanyFieldDescriptor.GetValue(o).ToString
                                        Next
                                        Text = txt
                                    Else
                                        Text = String.Empty
                                    End If
                                Else
                                    Text = String.Empty
                                End If
                            End If


                        Case "Opportunity".ToUpper
                            ' This mirrors the group and company branches. The name descriptor
                            ' here is looked up only by the display name "OPPORTUNITY NAME".
                            If ACTField.ToUpper = "Opportunity Name".ToUpper Then
                                Dim oOpportunityFieldDescriptor As MutableEntityFieldDescriptor
                                oOpportunityFieldDescriptor = GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME")

                                'Get a sorted list.
                                Dim sortCriteria() As SortCriteria = New SortCriteria(0) {New SortCriteria(oOpportunityFieldDescriptor, ListSortDirection.Descending)}
                                If EntityBindingSource.Current.GetOpportunities(sortCriteria) IsNot Nothing Then
                                    Text = GetOpportunityListText(HostFramework, _
                                                    EntityBindingSource.Current.GetOpportunities(sortCriteria), Multiline, ACTTableDisplay, ACTTableOrder)
                                Else
                                    Text = String.Empty
                                End If

                            Else
                                ' With no opportunity descriptor resolved in the HostFramework
                                ' setter, the text is blanked rather than joined.
                                If ACTOpportunityFieldDescriptor IsNot Nothing Then
                                    Dim sortCriteria() As SortCriteria = New SortCriteria(0) {New SortCriteria(ACTOpportunityFieldDescriptor, ListSortDirection.Descending)}
                                    If EntityBindingSource.Current.GetOpportunities(sortCriteria) IsNot Nothing Then
                                        Dim txt As String = String.Empty
                                        Dim o As Opportunity
                                        For Each o In EntityBindingSource.Current.GetOpportunities(sortCriteria)
                                            txt += IIf(txt = String.Empty, "", ", ") + ACTOpportunityFieldDescriptor.GetValue(o).ToString
                                        Next
                                        Text = txt
                                    Else
                                        Text = String.Empty
                                    End If
                                Else
                                    Text = String.Empty
                                End If
                            End If

                        Case "Contact".ToUpper
                            ' And binds tighter than Or, so this reads as (ACTField is "Contact"
                            ' and ShowContactAndCompany) or (ACTField is "Contacts" and
                            ' ShowContactAndCompany), compared case-insensitively.
                            If ACTField.ToUpper = "Contact".ToUpper And ShowContactAndCompany Or ACTField.ToUpper = "Contacts".ToUpper And ShowContactAndCompany Then
                                If EntityBindingSource.Current.GetContacts(Nothing) IsNot Nothing Then
                                    Text = GetContactListText(HostFramework, EntityBindingSource.Current.GetContacts(Nothing), _
                                                                        Multiline, ACTTableDisplay, ACTTableOrder)
                                Else
                                    Text = String.Empty
                                End If

                            Else
                                If ACTContactFieldDescriptor IsNot Nothing Then
                                    If EntityBindingSource.Current.GetContacts(Nothing) IsNot Nothing Then
                                        ' Contacts are fetched unsorted and then reordered by
                                        ' ContactsListAttachedREOrder with the display and order
                                        ' settings, instead of through SortCriteria as in the
                                        ' other branches.
                                        Dim oList As ContactList = ContactsListAttachedREOrder(HostFramework, EntityBindingSource.Current.GetContacts(Nothing), Multiline, ACTTableDisplay, ACTTableOrder)
                                        Dim tmpString As String = String.Empty

                                        For Each ocontact As Contact In oList
                                            If ACTContactFieldDescriptor.GetValue(ocontact) IsNot Nothing Then
                                                tmpString += IIf(tmpString = String.Empty, "", ", ") + ACTContactFieldDescriptor.GetValue(ocontact).ToString
                                            Else
                                                ' A contact whose value is Nothing still gets a
                                                ' separator, so blank values keep their position.
                                                ' For example, values A, Nothing and C give "A",
                                                ' then "A, ", then "A, , C".
                                                tmpString += IIf(tmpString = String.Empty, "", ", ")
                                            End If
                                        Next
                                        Text = tmpString
                                    Else
                                        Text = String.Empty
                                    End If
                                Else
                                    Text = String.Empty
                                End If
                            End If
                        ' For a custom entity, the text shows one field, ACTCustomFieldDescriptor,
                        ' of the parent record linked through ParentEntityID.
                        Case Else
                            'This is a custom entity.
                            'So run the below code.
                            If ACTCustomFieldDescriptor IsNot Nothing Then
                                Dim ParentEntityid As String = String.Empty
                                Dim ParentEntityName As String = String.Empty

                                ' These fields are read from the sub-entity record. If
                                ' EntityIDFieldDescriptor is still Nothing, the call throws and
                                ' the Catch below blanks the text.
                                ParentEntityid = CType(EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                                ParentEntityName = CType(EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current), String)

                                ' A Nothing or empty ID or name counts as unlinked, because VB's =
                                ' treats Nothing as an empty string. Such a record shows an empty
                                ' text.
                                If ParentEntityid = String.Empty Or ParentEntityName = String.Empty Then
                                    Text = String.Empty
                                    Exit Sub
                                End If

                                Dim CustomSubEntityGallanex As CustomSubEntityGallanex = Nothing
                                ' A malformed stored ID makes the Guid constructor throw. The
                                ' Catch then blanks the text and logs the failure.
                                Dim guid_ParentID As New Guid(ParentEntityid)
                                CustomSubEntityGallanex = GetCustomSubEntityByGuid(guid_ParentID, EntityManagerParent)

                                ' A parent ID with no matching record on EntityManagerParent shows
                                ' an empty text.
                                If CustomSubEntityGallanex IsNot Nothing Then
                                    If ACTCustomFieldDescriptor IsNot Nothing Then
                                        If ACTCustomFieldDescriptor.GetValue(CustomSubEntityGallanex) IsNot Nothing Then
                                            Text = ACTCustomFieldDescriptor.GetValue(CustomSubEntityGallanex).ToString
                                        Else
                                            Text = String.Empty
                                        End If
                                    End If
                                Else
                                    Text = String.Empty
                                End If
                            Else
                                Text = String.Empty
                            End If
                    End Select
                Catch ex As Exception
                    ' Any failure while rendering leaves the box empty rather than showing stale
                    ' text from the previous record.
                    Text = String.Empty
                    LogError.Write(ex, "RefreshUI: ACTTable:" + ACTTable)
                End Try

            End If


        End Sub
        ''' <summary>
        ''' This is the CurrentItemChanged handler. The attach routines also call it directly, with
        ''' EntityBindingSource and Nothing, after Update, so the new links are rendered.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub
#End Region

    End Class
End Namespace
