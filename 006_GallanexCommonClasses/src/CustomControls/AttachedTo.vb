' Shows in a text box which ACT! contacts, companies, groups or opportunities are attached to the
' current custom sub-entity record of a BindingSource, or its parent record when ACTTable names a
' custom table, and lets the user change or open those links. Assigning HostFramework loads
' network preferences and resolves the field descriptor for ACTTable and ACTField, so both should
' hold their final values first. EntityBindingSource routes CurrentItemChanged to RefreshUI, and
' assigning EntityManager runs the first RefreshUI. The "..." button runs a picker through the
' Attach methods, which save and refresh; the magnifier button opens the attached records.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities

Namespace CustomControls
    ''' <summary>
    ''' These attributes place the control under the "ACT!" category with the TextBox toolbox image,
    ''' and the Editor attribute names the framework's multiline string editor as the design-time
    ''' editor for the class.
    ''' </summary>
    <ComponentModel.Category("ACT!"), _
    ToolboxBitmap(GetType(TextBox)), _
    Description("ACT! Table "), _
    Localizable(True), _
    Browsable(True), _
    Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(Drawing.Design.UITypeEditor))> _
    Public Class AttachedTo
        Inherits TextBox

#Region "Properties"
        ''' <summary>
        ''' RunWizard sets this True for the duration of LoadPreferences and sets it False again
        ''' afterwards; the constructor leaves it at True.
        ''' </summary>
        Private _RunDesignerWizard As Boolean = True
        ''' <summary>
        ''' Labels for the built-in tables. The HostFramework setter replaces the contact, company,
        ''' group and opportunity labels from network preferences when RenameViewsSwitch is "TRUE".
        ''' The group, company and opportunity labels are passed to their pickers, while
        ''' AttachContacts passes the literal "Contact".
        ''' </summary>
        Private _ACTEntityContactText As String = "Contact"
        Private _ACTEntityGroupText As String = "Group"
        Private _ACTEntityCompanyText As String = "Company"
        Private _ACTEntityOpportunityText As String = "Opportunity"
        Private _ACTEntityCustomTableText As String = "CustomTable"
        Private _ACTVerifyContactWhenAdding As Boolean = True

        ''' <summary>
        ''' Names the table whose attachments are shown: "Contact", "Company", "Group" or
        ''' "Opportunity", and any other value is treated as a custom table name. RefreshUI, the
        ''' HostFramework setter and Validating match it ignoring case, while btn_Click,
        ''' btnNav_Click and ACTBindable need the exact spelling.
        ''' </summary>
        Private _ACTTable As String = "Contact"
        ''' <summary>
        ''' Passed unchanged, together with ACTTableOrder and the Multiline setting, to the
        ''' list-text and reorder helpers that format the built-in tables in RefreshUI and
        ''' Validating.
        ''' </summary>
        Private _ACTTableDisplay As String = "Contacts and Users ( ACT! default)"
        Private _ACTTableOrder As String = "LastName"
        ''' <summary>
        ''' Set through the HostFramework property, whose setter also loads preferences and resolves
        ''' the field descriptors.
        ''' </summary>
        Private _HostFramework As Act.Framework.ActFramework
        Private _HostApplication As Act.UI.ActApplication
        ''' <summary>
        ''' Read by RefreshUI to choose ReadOnly and by the Validating handler, which writes text
        ''' back only while this is True.
        ''' </summary>
        Private _AllowUpdate As Boolean = False

        Private _ShowButton As Boolean = True
        Private _ShowNavButton As Boolean = True
        ''' <summary>
        ''' Consulted only in RefreshUI's contact branch: with ACTField "Contact" or "Contacts" it
        ''' selects the formatted list text instead of joining one field per contact.
        ''' </summary>
        Private _ShowContactAndCompany As Boolean = True
        ''' <summary>
        ''' Forwarded together with _OpenPickerCompanyContacts to GetContactsfromPicker; the
        ''' company, group, opportunity and custom pickers receive neither.
        ''' </summary>
        Private _OpenPickerEmpty As Boolean = False
        Private _OpenPickerCompanyContacts As Boolean = False

        Public Property RunDesignerWizard() As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(ByVal value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property
        ''' <summary>
        ''' Opens the field wizard only when the control is in design mode; at run time it does
        ''' nothing, and any exception is logged rather than raised.
        ''' </summary>
        Public Sub RunWizard()
            Try
                If Me.DesignMode = True Then
                    RunDesignerWizard = True
                    LoadPreferences()
                    RunDesignerWizard = False
                End If
            Catch ex As Exception
                LogError.Write(ex, "RunWizard")
            End Try
        End Sub

        ''' <summary>
        ''' Returns False when HostFramework is Nothing, when the field wizard is cancelled, or when
        ''' anything throws. It returns True after a chosen field is stored, and also when Name is
        ''' empty, in which case no dialog is shown at all.
        ''' </summary>
        Friend Function LoadPreferences() As Boolean
            Try

                If HostFramework Is Nothing Then Return False
                If Name <> String.Empty Then
                    ' In Visual Basic, comparing a String with = Nothing is True for both Nothing
                    ' and "", so an empty ACTTable is also filled from the current view; a view
                    ' not listed here leaves it as it was.
                    If ACTTable = Nothing Then
                        Select Case HostApplication.CurrentViewName
                            Case ("Act.UI.IContactDetailView")
                                ACTTable = "Contact"
                            Case "Act.UI.ICompanyDetailView"
                                ACTTable = "Company"

                            Case "Act.UI.IGroupDetailView"
                                ACTTable = "Group"
                            Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                                ACTTable = "Opportunity"
                        End Select
                    End If
                    ' The wizard receives TBL_CONTACT as its table and the host application as its
                    ' owner; OK copies the chosen field name into ACTField and repaints the
                    ' control.
                    Dim frmx As New wzdSelectField(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CONTACT)
                    If frmx.ShowDialog(HostApplication) = DialogResult.OK Then
                        ACTField = frmx.GetFieldName
                        Me.Invalidate()
                    Else
                        Return False
                    End If

                End If

                ' In the designer the text box shows the bound field name held in ACTField.
                If Me.DesignMode = True Then
                    Me.Text = ACTField
                End If

                Return True
            Catch ex As Exception
                LogError.Write(ex, "CompanyTextBox:LoadPreferences")
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Owner of the wizard and entity picker dialogs, and the entry point for showing records
        ''' and switching views in btnNav_Click.
        ''' </summary>
        <Browsable(False)>
        Public Property HostApplication As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                _HostApplication = value
            End Set
        End Property
        ''' <summary>
        ''' Besides storing the framework, the setter builds PreferencesNetwork from the Gallanex
        ''' preference path, the workgroup folder and the current database, then resolves the field
        ''' descriptor that RefreshUI uses. It runs only on assignment, so later changes to ACTTable
        ''' or ACTField keep the old descriptors until HostFramework is set again. A failure is
        ''' logged and skips the remaining steps.
        ''' </summary>
        <Browsable(False)>
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
                Try
                    If _HostFramework IsNot Nothing Then
                        PreferencesNetwork = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                        ' The switch value is compared exactly, so only the upper-case string
                        ' "TRUE" renames; any other value keeps the default labels.
                        If PreferencesNetwork.GetValue("RenameViewsSwitch") = "TRUE" Then
                            _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                            _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                            _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                            _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")
                        End If

                        ' When ACTField is not a field of the chosen table, each table falls back
                        ' to its name field: "Company", "Contact", "Group Name" or "Opportunity
                        ' Name". If ACTTable is Nothing, ToUpper throws, and the Catch logs the
                        ' error and leaves every descriptor unset.
                        Select Case ACTTable.ToUpper
                            Case "Company".ToUpper
                                ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ACTField, HostFramework)
                                If ACTCompanyFieldDescriptor Is Nothing Then
                                    ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Company", HostFramework)
                                End If

                            Case "Contact".ToUpper
                                ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ACTField, HostFramework)

                                If ACTContactFieldDescriptor Is Nothing Then
                                    ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Contact", HostFramework)
                                End If
                            Case "Group".ToUpper
                                ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ACTField, HostFramework)
                                If ACTGroupFieldDescriptor Is Nothing Then
                                    ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY("Group Name", HostFramework)
                                End If
                            Case "Opportunity".ToUpper
                                ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ACTField)
                                If ACTOpportunityFieldDescriptor Is Nothing Then
                                    ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Opportunity Name")
                                End If
                            ' A custom table has no fallback field. If EntityManagerParent is
                            ' Nothing the descriptor is not touched, and RefreshUI's custom branch
                            ' clears the text while the descriptor is Nothing.
                            Case Else
                                If EntityManagerParent IsNot Nothing Then                            'custom
                                    ACTCustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManagerParent)
                                End If
                        End Select

                    End If
                Catch ex As Exception
                    LogError.Write(ex, "AttachedTo:HostFramework")
                End Try

            End Set
        End Property

#Region "Selection Grid Properties"
        ''' <summary>
        ''' The setter only stores the name; descriptors, the cached EntityManagerParent and the
        ''' displayed text are not recomputed.
        ''' </summary>
        <TypeConverterAttribute(GetType(ACTTableTypeConverter))> _
         Public Property ACTTable() As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal Value As String)
                _ACTTable = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter shows or hides the "..." button at once; ShowNavButton does the same for the
        ''' magnifier button.
        ''' </summary>
        <Category("Custom"), DefaultValue(True), Browsable(True), Description("Show the picklist button on the text box.")>
        Public Property ShowButton() As Boolean
            Get
                Return _ShowButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowButton = Value
                btn.Visible = Value
            End Set
        End Property
        <Category("Custom"), DefaultValue(False), Browsable(True), Description("Allow updating the attached contact record.")>
        Public Property AllowUpdate() As Boolean
            Get
                Return _AllowUpdate
            End Get
            Set(ByVal Value As Boolean)
                _AllowUpdate = Value

            End Set
        End Property

        <Category("Custom"), DefaultValue(True), Browsable(True), Description("Show the navigation button on the text box.")>
        Public Property ShowNavButton() As Boolean
            Get
                Return _ShowNavButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowNavButton = Value
                btnNav.Visible = Value
            End Set
        End Property
        <Category("Custom"), DefaultValue(False), Browsable(True), Description("Open the picker form with no contacts selected. ( Contact picker only.)")>
        Public Property OpenPickerEmpty() As Boolean
            Get
                Return _OpenPickerEmpty
            End Get
            Set(ByVal Value As Boolean)
                _OpenPickerEmpty = Value
            End Set
        End Property

        <Category("Custom"), DefaultValue(False), Browsable(True), Description("Open the picker form displaying only contacts attached to the current companies attached.")>
        Public Property OpenPickerCompanyContacts() As Boolean
            Get
                Return _OpenPickerCompanyContacts
            End Get
            Set(ByVal Value As Boolean)
                _OpenPickerCompanyContacts = Value
            End Set
        End Property

        <Category("Custom"), DefaultValue(True), Browsable(True), Description("Show Contact [Company Name] pattern.")>
        Public Property ShowContactAndCompany() As Boolean
            Get
                Return _ShowContactAndCompany
            End Get
            Set(ByVal Value As Boolean)
                _ShowContactAndCompany = Value
            End Set
        End Property
        <Category("Custom"), DefaultValue("Contacts and Users ( ACT! default)"), Browsable(True), _
        Description("The display contents of the list"), _
         TypeConverterAttribute(GetType(ACTTableDisplayConverter))> _
         Public Property ACTTableDisplay() As String
            Get
                Return _ACTTableDisplay
            End Get
            Set(ByVal Value As String)
                _ACTTableDisplay = Value
            End Set
        End Property
        <Category("Custom"), DefaultValue("LastName"), Browsable(True), _
       Description("The display order of the list"), _
        TypeConverterAttribute(GetType(ACTContactTableFieldList))> _
        Public Property ACTTableOrder() As String
            Get
                Return _ACTTableOrder
            End Get
            Set(ByVal Value As String)
                _ACTTableOrder = Value
            End Set
        End Property
        ''' <summary>
        ''' Always returns "Text", the inherited property that RefreshUI fills with the attachment
        ''' summary.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String
            Get
                Return "Text"
            End Get
        End Property
#End Region
#End Region
#Region "Events"
        ''' <summary>
        ''' Both buttons are child controls of the text box itself, created with each instance;
        ''' MyBase_Resize keeps them at the right edge.
        ''' </summary>
        Friend WithEvents btn As Button = New Button
        Friend WithEvents btnNav As Button = New Button
        ''' <summary>
        ''' Because the event is Shared, the whole class has one handler list, so a subscriber hears
        ''' the button clicks of every AttachedTo instance and receives no sender. It uses the
        ''' parameterless CustomEventArgs delegate declared at the end of the class and is raised
        ''' before either button does its work.
        ''' </summary>
        Public Shared Shadows Event ButtonClick As CustomEventArgs
#End Region
        ''' <summary>
        ''' Created by the HostFramework setter. Until then it is Nothing, and AttachContacts treats
        ''' the extended picker form as off.
        ''' </summary>
        Dim PreferencesNetwork As Preferences_Impact = Nothing

#Region "Constructor ( Handle Click Event )"

        ''' <summary>
        ''' Button sizes are taken from the text box Height at construction time and are not updated
        ''' afterwards; only their positions follow Resize.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            btn.Text = "..."
            btn.Size = New System.Drawing.Size(Me.Height + 2, Me.Height)
            btn.UseVisualStyleBackColor = True
            btn.FlatStyle = FlatStyle.System
            Me.Controls.Add(btn)
            btn.Location = New Point(Me.Width - btn.Width, 0)
            btn.Visible = True
            btn.BringToFront()

            btnNav.Image = Images.GetEmbeddedBitmapTransparent("magnify_Small.png")
            btnNav.Text = ""
            btnNav.Size = New System.Drawing.Size(Me.Height + 2, Me.Height)
            btnNav.Font = New Drawing.Font("Arial", 8, FontStyle.Italic, GraphicsUnit.Pixel)
            btnNav.ForeColor = Color.Blue
            btnNav.UseVisualStyleBackColor = True
            btnNav.FlatStyle = FlatStyle.Standard
            Me.Controls.Add(btnNav)
            ' Example: with a Height of 20 and the default Width of 100, btn is 22 by 20 at x 78,
            ' and btnNav lands at 100 - 44 + 3 = 59, overlapping btn by 3 pixels.
            btnNav.Location = New Point(Me.Width - (btnNav.Width + btn.Width) + 3, 0)
            btnNav.Visible = True
            btnNav.BringToFront()

            btn.Cursor = Cursors.Hand
            btnNav.Cursor = Cursors.Hand
            ' DesignMode depends on the control's Site, which a designer assigns only after
            ' construction, so inside the constructor this test normally reads False and the Click
            ' handlers are attached.
            If Me.DesignMode Then

            Else

                AddHandler btn.Click, AddressOf btn_Click
                AddHandler btnNav.Click, AddressOf btnNav_Click

            End If
            ' Changing Width raises Resize, so MyBase_Resize places the buttons for the 300-pixel
            ' width. TabStop False keeps the box out of the tab order.
            Me.Width = 300
            Me.TabIndex = 999
            Me.TabStop = False
        End Sub


        ''' <summary>
        ''' Called from the EntityManager setter; it only re-enables the text box.
        ''' </summary>
        Private Sub SetVisibleControls()
            Me.Enabled = True
        End Sub

        ''' <summary>
        ''' Opens whatever the current record is attached to. A single attached company, contact,
        ''' group or opportunity is made current and shown in its detail view. With several, the
        ''' list view opens: companies are handed over as the current list, and for the other tables
        ''' the first item becomes current. A custom table opens the parent record's edit form.
        ''' Exceptions, including a missing binding source, are logged.
        ''' </summary>
        Public Sub btnNav_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim cancel As New Gallanex.Common.Classes.CustomEventArgs
                RaiseEvent ButtonClick()

                If cancel.Cancel Then
                    Exit Sub
                End If
                Select Case ACTTable
                    Case "Company"
                        Dim attachedCompanies As CompanyList = EntityBindingSource.Current.GetCompanies(Nothing)
                        ' With no attached companies, no view is opened.
                        If attachedCompanies.Count = 0 Then
                        ElseIf attachedCompanies.Count = 1 Then
                            HostApplication.ApplicationState.CurrentCompany = attachedCompanies(0)
                            ACTAPPFunctions.ShowCompany(HostApplication, attachedCompanies(0))
                        Else
                            HostApplication.UICompanyManager.ShowListView()
                            HostApplication.ApplicationState.CurrentCompanyList = attachedCompanies
                        End If
                    Case "Contact"
                        Dim attachedContacts As ContactList = Nothing
                        attachedContacts = EntityBindingSource.Current.GetContacts(Nothing)
                        If attachedContacts IsNot Nothing Then
                            If attachedContacts.Count = 1 Then
                                HostApplication.ApplicationState.CurrentContact = attachedContacts(0)
                                ACTAPPFunctions.ShowContact(HostApplication, attachedContacts(0))
                            Else
                                HostApplication.UIContactManager.ShowListView()
                                HostApplication.ApplicationState.CurrentContact = attachedContacts(0)
                            End If
                        End If

                    Case "Group"
                        Dim attachedGroups As GroupList = Nothing
                        attachedGroups = EntityBindingSource.Current.GetGroups(Nothing)
                        If attachedGroups IsNot Nothing Then
                            If attachedGroups.Count = 1 Then
                                HostApplication.ApplicationState.CurrentGroup = attachedGroups(0)
                                ACTAPPFunctions.ShowGroup(HostApplication, attachedGroups(0))
                            Else
                                HostApplication.UIGroupManager.ShowListView()
                                HostApplication.ApplicationState.CurrentGroup = attachedGroups(0)
                            End If
                        End If
                    Case "Opportunity"
                        Dim attachedOpportunities As OpportunityList = Nothing
                        attachedOpportunities = EntityBindingSource.Current.GetOpportunities(Nothing)
                        If attachedOpportunities IsNot Nothing Then
                            If attachedOpportunities.Count = 1 Then
                                HostApplication.ApplicationState.CurrentOpportunity = attachedOpportunities(0)
                                ACTAPPFunctions.ShowOpportunity(HostApplication, attachedOpportunities(0))
                            Else
                                HostApplication.UIOpportunityManager.ShowListView()
                                HostApplication.ApplicationState.CurrentOpportunity = attachedOpportunities(0)
                            End If
                        End If
                    Case Else 'Custom
                        Dim parentID = String.Empty
                        Dim parentname = String.Empty
                        ' Both values come from the current record's ParentEntityID and
                        ' ParentEntityName fields, which are found by alias through
                        ' EntityIDFieldDescriptor and EntityNameFieldDescriptor. A Nothing value
                        ' converts to a Nothing String, which = treats as equal to String.Empty,
                        ' so an unset field also shows the message.
                        parentID = EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current)
                        parentname = EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current)
                        If parentID = String.Empty Or parentname = String.Empty Then
                            MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            Dim aRecord As CustomSubEntityGallanex = Nothing
                            ' New Guid throws on text that is not a GUID, and the Catch below logs
                            ' it. The parent is looked up in the manager for ACTTable, not in
                            ' EntityManager.
                            aRecord = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(parentID), EntityManagerParent)
                            If aRecord IsNot Nothing Then

                                ' The parent opens in update mode on its detail tab; the returned
                                ' form object is not used afterwards.
                                Dim frmeditx As Object = CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.Update, GallanexEnumorators.EntityTabMode.DetailView, aRecord, Nothing, EntityManagerParent)
                            End If
                        End If
                End Select
            Catch ex As Exception
                LogError.Write(ex, "btnNav_Click")
            End Try
        End Sub

        ''' <summary>
        ''' Runs the picker for ACTTable. Whatever the picker did, a host form of type
        ''' frmSubEntityItemEditGallanex is then refreshed, so it reflects any attachments saved by
        ''' the Attach methods.
        ''' </summary>
        Public Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try

                Dim cancel As New Gallanex.Common.Classes.CustomEventArgs
                RaiseEvent ButtonClick()

                If Not cancel.Cancel Then
                    Select Case ACTTable
                        Case "Company"
                            AttachCompanies(HostFramework)
                        Case "Contact"
                            AttachContacts()
                        Case "Group"
                            AttachGroups(HostFramework)
                        Case "Opportunity"
                            AttachOpportunity(HostFramework)
                        Case Else 'Custom
                            AttachToParent()
                    End Select
                End If

                ' FindForm returns Nothing when the control is not on a form, and TypeOf Nothing
                ' Is ... is False, so no refresh happens in that case.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    Dim frm As frmSubEntityItemEditGallanex = Me.FindForm
                    frm.RefreshUI()
                End If

            Catch ex As Exception
                LogError.Write(ex, "txtAttachedTo_ButtonClick")
            End Try
        End Sub
#End Region

#Region "Attach Entities"
        ''' <summary>
        ''' Opens the contact picker with the record's current contacts and the two picker options.
        ''' A Nothing result changes nothing, an empty list clears all contacts, and any other list
        ''' replaces the attachments. The record is then updated and the text rebuilt.
        ''' </summary>
        Private Sub AttachContacts()
            Try
                If EntityBindingSource Is Nothing Then Exit Sub
                Dim pickedContacts As Act.Framework.Contacts.ContactList
                Dim ExtendedForm As Boolean = False
                If PreferencesNetwork IsNot Nothing Then
                    ' Only the exact preference value "TRUE" turns on the extended picker form; a
                    ' missing PreferencesNetwork leaves it False.
                    ExtendedForm = IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False)
                End If

                pickedContacts = CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, _
                    EntityBindingSource.Current, "Contact", ExtendedForm, OpenPickerEmpty, OpenPickerCompanyContacts, GallanexEnumorators.ApplicationMode.Picker)
                If pickedContacts Is Nothing Then Exit Sub
                If pickedContacts.Count = 0 Then
                    CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearContacts()
                Else
                    EntityBindingSource.Current.SetContacts(pickedContacts)
                End If
                ' Update runs after both the clear path and the set path, so removing every
                ' contact is saved the same way as choosing new ones.
                EntityBindingSource.Current.Update()

                ' An activities edit form also receives the picked list, once for its users list
                ' and once for its non-users list.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                    Dim frm As frmSubEntityItemEditGallanexActivities = Me.FindForm
                    frm.SetUserList(pickedContacts)
                    frm.SetNonUsersList(pickedContacts)
                End If

                ' Calling EntityChanged directly rebuilds Text right away, whether or not the
                ' BindingSource raises CurrentItemChanged for this edit.
                EntityChanged(EntityBindingSource, Nothing)

            Catch ex As Exception
                LogError.Write(ex, "txtContact_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' Follows the same flow as AttachContacts for opportunities, without the picker options.
        ''' Inside this method the parameter hides the HostFramework property, and the opportunity
        ''' label is passed to the picker.
        ''' </summary>
        Private Sub AttachOpportunity(ByVal HostFramework As Act.Framework.ActFramework)
            Try
                If EntityBindingSource Is Nothing Then Exit Sub
                Dim opportunitiesList As OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(
                HostFramework, EntityBindingSource.Current, _ACTEntityOpportunityText)
                If opportunitiesList Is Nothing Then Exit Sub

                If opportunitiesList.Count = 0 Then
                    CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearOpportunities()
                Else
                    EntityBindingSource.Current.SetOpportunities(opportunitiesList)
                End If

                EntityBindingSource.Current.Update()

                EntityChanged(EntityBindingSource, Nothing)


            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")
            End Try
        End Sub
        ''' <summary>
        ''' The group version of the attach flow: Nothing from the picker leaves the record alone,
        ''' an empty list clears its groups, and any other list replaces them before Update and a
        ''' refresh.
        ''' </summary>
        Private Sub AttachGroups(ByVal HostFramework As Act.Framework.ActFramework)
            Try
                If EntityBindingSource Is Nothing Then Exit Sub
                Dim pickedGroups As GroupList = CustomSubEntity.GetGroupsFromPicker(
               HostFramework, EntityBindingSource.Current, _ACTEntityGroupText)
                If pickedGroups Is Nothing Then Exit Sub

                If pickedGroups.Count = 0 Then
                    CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearGroups()
                Else
                    EntityBindingSource.Current.SetGroups(pickedGroups)
                End If

                EntityBindingSource.Current.Update()

                EntityChanged(EntityBindingSource, Nothing)
            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' The company version of the same flow, passing the company label to the picker.
        ''' </summary>
        Private Sub AttachCompanies(ByVal HostFramework As Act.Framework.ActFramework)
            Try
                If EntityBindingSource Is Nothing Then Exit Sub
                Dim pickedCompanies As CompanyList = CustomSubEntity.GetCompaniesFromPicker(
                HostFramework, EntityBindingSource.Current, _ACTEntityCompanyText)
                If pickedCompanies Is Nothing Then Exit Sub
                If pickedCompanies.Count = 0 Then
                    CType(EntityBindingSource.Current, CustomSubEntityGallanex).ClearCompanies()
                Else
                    EntityBindingSource.Current.SetCompanies(pickedCompanies)

                End If
                EntityBindingSource.Current.Update()

                EntityChanged(EntityBindingSource, Nothing)
            Catch ex As Exception
                LogError.Write(ex, "txtCompany_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' Links the current record to a parent in the custom table named by ACTTable. On OK, the
        ''' first selected entity's ID goes into ParentEntityID and the table name goes into
        ''' ParentEntityName; RefreshUI and btnNav_Click later read both back to find the parent.
        ''' Abort from the picker only shows a message.
        ''' </summary>
        Private Sub AttachToParent()
            Try

                Dim myCursor As Cursor = Cursor.Current
                ' The previous cursor is saved so it can be restored after the dialog closes.
                Cursor.Current = Cursors.WaitCursor

                Dim IsACTLookupPickerSession As Boolean = True
                Dim frm As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, ACTTable)
                Dim res As DialogResult = frm.ShowDialog(HostApplication)
                If res = Windows.Forms.DialogResult.OK Then
                    EntityIDFieldDescriptor.SetValue(EntityBindingSource.Current, frm.SelectedEntityList(0).ID.ToString)
                    EntityNameFieldDescriptor.SetValue(EntityBindingSource.Current, ACTTable)
                    RefreshUI(Nothing)
                ElseIf res = Windows.Forms.DialogResult.Abort Then
                    MessageBox.Show("Not implemented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Cursor.Current = myCursor
            Catch pda As PermissionDeniedException
                MessageBox.Show(pda.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As Exception
                LogError.Write(ex, "AttachToParent")
            End Try

        End Sub
#End Region

        ''' <summary>
        ''' Keeps btn flush with the right edge and btnNav 3 pixels over btn's left edge, both
        ''' raised 2 pixels. With Width 300 and 22-pixel buttons, btn sits at 278 and btnNav at 300
        ''' - 44 + 3 = 259.
        ''' </summary>
        Public Sub MyBase_Resize() Handles Me.Resize
            btn.Location = New Point(Me.Width - btn.Width, -2)
            btnNav.Location = New Point(Me.Width - (btnNav.Width + btn.Width) + 3, -2)
        End Sub

        ''' <summary>
        ''' Disables navigation whenever the text is empty. RefreshUI sets btnNav.Enabled after each
        ''' Text change, so its own choice is the one that stands.
        ''' </summary>
        Sub me_TextChanged() Handles Me.TextChanged
            If Me.Text = String.Empty Then
                btnNav.Enabled = False
            Else
                btnNav.Enabled = True
            End If
        End Sub

#Region "Bindable Fields not show in the property grid"
        ''' <summary>
        ''' The field shown for each attached record. For each table, the names "Group Name",
        ''' "Company", "Opportunity Name", and "Contact" or "Contacts" (any case, with
        ''' ShowContactAndCompany True) select the formatted list text in RefreshUI; any other name
        ''' joins that field's values. Changing it does not re-resolve the descriptors.
        ''' </summary>
        <Category("Custom"), _
            Browsable(True), _
            Description("Set the ACT! field to bind to"), _
            TypeConverterAttribute(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property
#End Region

#Region "Entity Properties"

        <Browsable(True), Category("ACT!"), TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
         Public Property EntityName() As String
            Get
                Return ACTTable

            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        ''' <summary>
        ''' EntityDisplayName reads its DisplayName and falls back to an empty string while this is
        ''' Nothing.
        ''' </summary>
        <Browsable(True)>
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Cache for the custom manager of the table in ACTTable, filled lazily by the
        ''' EntityManagerParent getter.
        ''' </summary>
        Private _EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)

        ''' <summary>
        ''' Setting a non-Nothing manager runs RefreshUI, which does nothing while this is Nothing.
        ''' EntityBindingSource should be assigned first; otherwise reading Current inside RefreshUI
        ''' throws and the outer Catch only logs it.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                    SetVisibleControls()

                End If
            End Set
        End Property
        ''' <summary>
        ''' Fetched on the first read once HostFramework is set, then cached. A later ACTTable
        ''' change does not fetch a new manager unless this is set explicitly. Returns Nothing while
        ''' HostFramework is Nothing.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                If HostFramework IsNot Nothing Then
                    If _EntityManagerParent Is Nothing Then _EntityManagerParent = CustomSubEntity.GetEntityManager(
                        HostFramework, ACTTable)
                End If
                Return _EntityManagerParent
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerParent = value
            End Set
        End Property

        ''' <summary>
        ''' The setter unhooks CurrentItemChanged from the previous source before hooking the new
        ''' one, so only the assigned source triggers RefreshUI. Assigning the same source again
        ''' still leaves a single subscription.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As System.Windows.Forms.BindingSource)
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = Value
                If Value IsNot Nothing Then
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                If EntityDescriptor IsNot Nothing Then
                    Return EntityDescriptor.DisplayName
                Else
                    Return String.Empty
                End If
            End Get

        End Property

        <Browsable(False)>
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                _EntityIcon = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value
            End Set
        End Property


        Private _EntityIDFieldDescriptor As CustomEntityFieldDescriptor = Nothing
        Private _EntityNameFieldDescriptor As CustomEntityFieldDescriptor = Nothing
        ''' <summary>
        ''' Looked up once by the alias "ParentEntityID" in EntityManager, the record's own manager,
        ''' and then cached; it stays Nothing while EntityManager is Nothing.
        ''' EntityNameFieldDescriptor works the same way with "ParentEntityName".
        ''' </summary>
        <Browsable(False)>
        Property EntityIDFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                If EntityManager IsNot Nothing Then
                    If _EntityIDFieldDescriptor Is Nothing Then _EntityIDFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                End If
                Return _EntityIDFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _EntityIDFieldDescriptor = value
            End Set
        End Property
        <Browsable(False)>
        Property EntityNameFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                If EntityManager IsNot Nothing Then
                    If _EntityNameFieldDescriptor Is Nothing Then _EntityNameFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                End If
                Return _EntityNameFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _EntityNameFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' The default field is "Contact", which with the default ACTTable and
        ''' ShowContactAndCompany selects the formatted contact list.
        ''' </summary>
        Private _ACTField As String = "Contact"
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Private _ACTCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
        Private _ACTGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
        Private _ACTOpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Private _ACTCustomFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Nothing
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Holds the security setting as edited through the custom form editor; the class stores it
        ''' without interpreting it.
        ''' </summary>
        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTContactFieldDescriptor() As Act.Framework.Contacts.ContactFieldDescriptor
            Get
                Return _ACTContactFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.Contacts.ContactFieldDescriptor)
                _ACTContactFieldDescriptor = Value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTCompanyFieldDescriptor() As Act.Framework.Companies.CompanyFieldDescriptor
            Get
                Return _ACTCompanyFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.Companies.CompanyFieldDescriptor)
                _ACTCompanyFieldDescriptor = Value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTGroupFieldDescriptor() As Act.Framework.Groups.GroupFieldDescriptor
            Get
                Return _ACTGroupFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.Groups.GroupFieldDescriptor)
                _ACTGroupFieldDescriptor = Value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTOpportunityFieldDescriptor() As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
            Get
                Return _ACTOpportunityFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.MutableEntities.MutableEntityFieldDescriptor)
                _ACTOpportunityFieldDescriptor = Value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTCustomFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTCustomFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTCustomFieldDescriptor = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal Value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = Value

            End Set
        End Property
        ''' <summary>
        ''' The getter is derived from ACTTable: it returns False for the four built-in table names,
        ''' spelled exactly, and True for anything else, such as a custom table name.
        ''' </summary>
        <Browsable(False), Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable() As Boolean
            Get
                Select Case ACTTable
                    Case "Contact"
                        Return False
                    Case "Company"
                        Return False
                    Case "Group"
                        Return False
                    Case "Opportunity"
                        Return False
                End Select
                Return True
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)

            End Set
        End Property

        Public Property ButtonStyle() As String
            Get
                Return Nothing
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

#Region "Custom Controls"
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityBindingSource As BindingSource
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap

        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        ''' <summary>
        ''' False paints the box with its parent's background and True paints it white; Enabled
        ''' itself is left unchanged.
        ''' </summary>
        <Browsable(False)>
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

                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Stores the flag and repaints; Visible itself is not changed.
        ''' </summary>
        <Browsable(False)>
        Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Invalidate()
            End Set
        End Property
        <Browsable(True), Category("Custom")>
        Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property
        Dim imgNotEnabled As Bitmap = Nothing, imgNotVisible As Bitmap = Nothing

        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Me.Enabled = False Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Me.Enabled = False Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                Dim s As String = ""

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds Text from the record's current attachments. Nothing happens until EntityManager
        ''' is set. Only CustomSubEntityGallanex records are shown; any other Current item, or no
        ''' item, clears the box and disables navigation.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            ' Each branch below assigns Text and btnNav.Enabled as a pair: text with navigation
            ' enabled when attachments exist, and empty text with navigation disabled otherwise.
            Try

                If EntityManager Is Nothing Then Exit Sub

                ' Enabled and ReadOnly are reset on every refresh, so a change to AllowUpdate
                ' applies the next time the record changes.
                Me.Enabled = True
                If AllowUpdate = True Then
                    Me.ReadOnly = False
                Else
                    Me.ReadOnly = True
                End If
                ' Current is Nothing when the binding source has no items or no current position.
                If EntityBindingSource.Current Is Nothing Then
                    Me.Text = String.Empty
                    btnNav.Enabled = False
                Else
                    If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then

                        Try
                            Select Case ACTTable.ToUpper
                                Case "Group".ToUpper
                                    ' Group Name special case: the sort field is found by the data
                                    ' member TBL_GROUP.NAME, then by display name. The groups are
                                    ' sorted descending by it before GetGroupListText formats them
                                    ' with Multiline, ACTTableDisplay and ACTTableOrder.
                                    If ACTField.ToUpper = "Group Name".ToUpper Then
                                        Dim GroupNameField As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                                        If GroupNameField Is Nothing Then GroupNameField = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                                        Dim sortOrder(0) As SortCriteria
                                        sortOrder(0) = New SortCriteria(GroupNameField, ComponentModel.ListSortDirection.Descending)
                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortOrder) IsNot Nothing Then
                                            Me.Text = CustomSubEntity.GetGroupListText(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortOrder), Multiline, ACTTableDisplay, ACTTableOrder)
                                            btnNav.Enabled = True
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If
                                    Else
                                        ' Any other group field is read from each group and joined
                                        ' with ", ". Example: two groups whose field values are
                                        ' "A" and "B" come back sorted descending by that field,
                                        ' giving "B, A".
                                        Dim sortOrder(0) As SortCriteria
                                        sortOrder(0) = New SortCriteria(ACTGroupFieldDescriptor, ComponentModel.ListSortDirection.Descending)
                                        If ACTGroupFieldDescriptor IsNot Nothing Then
                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortOrder) IsNot Nothing Then
                                                Dim strText As String = String.Empty
                                                For Each groupItem As Act.Framework.Groups.Group In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortOrder)
                                                    strText = strText + IIf(strText = String.Empty, "", ", ") + ACTGroupFieldDescriptor.GetValue(groupItem).ToString
                                                Next
                                                Me.Text = strText
                                                btnNav.Enabled = True

                                            Else
                                                Me.Text = String.Empty
                                                btnNav.Enabled = False
                                            End If
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If
                                    End If

                                Case "Company".ToUpper
                                    ' Company special case, built like the group one from
                                    ' TBL_COMPANY.NAME or the display name "Company".
                                    If ACTField.ToUpper = "Company".ToUpper Then 'Do special case

                                        Dim CompanyNameField As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                                        If CompanyNameField Is Nothing Then CompanyNameField = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                                        Dim sortOrder(0) As SortCriteria
                                        sortOrder(0) = New SortCriteria(CompanyNameField, ComponentModel.ListSortDirection.Descending)
                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortOrder) IsNot Nothing Then
                                            Me.Text = CustomSubEntity.GetCompanyListText(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortOrder), Multiline, ACTTableDisplay, ACTTableOrder)
                                            btnNav.Enabled = True
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If

                                    Else
                                        Dim sortOrder(0) As SortCriteria
                                        sortOrder(0) = New SortCriteria(ACTCompanyFieldDescriptor, ComponentModel.ListSortDirection.Descending)
                                        If ACTCompanyFieldDescriptor IsNot Nothing Then
                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortOrder) IsNot Nothing Then
                                                Dim strText As String = String.Empty
                                                For Each companyItem As Act.Framework.Companies.Company In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortOrder)
                                                    ' A company whose field is Nothing still takes a
                                                    ' slot: values "A" then Nothing give "A" + ", " + "
                                                    ' ", that is "A,  ".
                                                    If ACTCompanyFieldDescriptor.GetValue(companyItem) Is Nothing Then
                                                        strText = strText + IIf(strText = String.Empty, "", ", ") + " "
                                                    Else
                                                        strText = strText + IIf(strText = String.Empty, "", ", ") + ACTCompanyFieldDescriptor.GetValue(companyItem).ToString
                                                    End If
                                                Next
                                                Me.Text = strText
                                                btnNav.Enabled = True
                                            Else
                                                Me.Text = String.Empty
                                                btnNav.Enabled = False
                                            End If
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If
                                    End If

                                Case "Opportunity".ToUpper
                                    ' Opportunity Name special case; the sort field comes only
                                    ' from the display name, with no data-member lookup first.
                                    If ACTField.ToUpper = "Opportunity Name".ToUpper Then 'special case
                                        Dim OpportunitiesNameField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME")
                                        Dim sortOrder(0) As SortCriteria
                                        sortOrder(0) = New SortCriteria(OpportunitiesNameField, ComponentModel.ListSortDirection.Descending)
                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(sortOrder) IsNot Nothing Then
                                            Me.Text = CustomSubEntity.GetOpportunityListText(HostFramework, EntityBindingSource.Current.GetOpportunities(
                                                sortOrder), Multiline, ACTTableDisplay, ACTTableOrder)
                                            btnNav.Enabled = True
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If
                                    Else
                                        If ACTOpportunityFieldDescriptor IsNot Nothing Then
                                            Dim sortOrder(0) As SortCriteria
                                            sortOrder(0) = New SortCriteria(ACTOpportunityFieldDescriptor, ComponentModel.ListSortDirection.Descending)
                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(sortOrder) IsNot Nothing Then
                                                Dim strText As String = String.Empty
                                                For Each opportunityItem As Act.Framework.Opportunities.Opportunity In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(sortOrder)
                                                    strText = strText + IIf(strText = String.Empty, "", ", ") + ACTOpportunityFieldDescriptor.GetValue(opportunityItem).ToString
                                                Next
                                                Text = strText
                                                btnNav.Enabled = True
                                            Else
                                                Me.Text = String.Empty
                                                btnNav.Enabled = False
                                            End If
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If
                                    End If

                                Case "Contact".ToUpper
                                    ' Both comparisons ignore case, and both need
                                    ' ShowContactAndCompany True; otherwise each contact
                                    ' contributes the chosen field.
                                    If (ACTField.ToUpper = "Contact".ToUpper And ShowContactAndCompany) _
                                    Or (ACTField.ToUpper = "Contacts".ToUpper And ShowContactAndCompany = True) Then

                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts() IsNot Nothing Then
                                            Me.Text = CustomSubEntity.GetContactListText(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(), Multiline, ACTTableDisplay, ACTTableOrder)
                                            btnNav.Enabled = True
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If

                                    Else 'Use plain control

                                        If ACTContactFieldDescriptor IsNot Nothing Then

                                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts() IsNot Nothing Then
                                                ' The helper first reorders the contacts using
                                                ' Multiline, ACTTableDisplay and ACTTableOrder, so
                                                ' the joined text follows that order rather than a
                                                ' SortCriteria.
                                                Dim newContactList As Act.Framework.Contacts.ContactList = CustomSubEntity.ContactsListAttachedREOrder(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(), Multiline, ACTTableDisplay, ACTTableOrder)
                                                Dim strText As String = String.Empty
                                                For Each contactItem As Act.Framework.Contacts.Contact In newContactList
                                                    ' Unlike companies, a Nothing contact value adds
                                                    ' only the separator, and only once some text
                                                    ' exists: Nothing, "B", Nothing, "C" gives "B, , C".
                                                    If ACTContactFieldDescriptor.GetValue(contactItem) Is Nothing Then
                                                        strText = strText + IIf(strText = String.Empty, "", ", ")
                                                    Else
                                                        strText = strText + IIf(strText = String.Empty, "", ", ") + ACTContactFieldDescriptor.GetValue(contactItem).ToString
                                                    End If
                                                Next
                                                Text = strText
                                                btnNav.Enabled = True
                                            Else
                                                Me.Text = String.Empty
                                                btnNav.Enabled = False
                                            End If
                                        Else
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False
                                        End If
                                    End If

                                Case Else 'Custom
                                    ' The custom branch shows a field of the parent record rather
                                    ' than of the current record. It needs
                                    ' ACTCustomFieldDescriptor, which only the HostFramework
                                    ' setter resolves.
                                    If ACTCustomFieldDescriptor IsNot Nothing Then

                                        Dim parentID = String.Empty
                                        Dim parentname = String.Empty
                                        parentID = EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current)
                                        parentname = EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current)
                                        ' A Nothing value from either field converts to a Nothing
                                        ' String, which = treats as empty, so a record without a
                                        ' parent link lands here as well.
                                        If parentID = String.Empty Or parentname = String.Empty Then
                                            Me.Text = String.Empty
                                            btnNav.Enabled = False

                                        Else
                                            Dim aRecord As CustomSubEntityGallanex = Nothing
                                            aRecord = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(parentID), EntityManagerParent)
                                            ' If no parent record is found for the GUID, Text is
                                            ' cleared and the navigation button is disabled.
                                            If aRecord IsNot Nothing Then
                                                If ACTCustomFieldDescriptor IsNot Nothing Then
                                                    If ACTCustomFieldDescriptor.GetValue(aRecord) IsNot Nothing Then
                                                        Me.Text = ACTCustomFieldDescriptor.GetValue(aRecord).ToString()
                                                        btnNav.Enabled = True
                                                    Else
                                                        Me.Text = String.Empty
                                                        btnNav.Enabled = False
                                                    End If

                                                End If
                                            Else
                                                Me.Text = String.Empty
                                                btnNav.Enabled = False
                                            End If
                                        End If

                                    Else
                                        Me.Text = String.Empty
                                        btnNav.Enabled = False
                                    End If
                            End Select
                        Catch ex As Exception
                            Me.Text = String.Empty
                            btnNav.Enabled = False
                            LogError.Write(ex, "RefreshUI: ACTTable:" & ACTTable)
                        End Try

                    Else
                        Me.Text = String.Empty
                        btnNav.Enabled = False
                    End If

                End If

            Catch ex As Exception
                LogError.Write(ex, "AttachedTo:RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' Handler for CurrentItemChanged, also called directly by the Attach methods; RefreshUI
        ''' does not use the sender it is given.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub
#End Region
        ''' <summary>
        ''' Edits are written back only when AllowUpdate is True, and only for the Contact table.
        ''' With exactly one attached contact, it receives the whole Text in the chosen field and is
        ''' saved at once.
        ''' The group, company, opportunity and custom branches do nothing. e.Cancel is never set,
        ''' so a failed write does not keep focus here.
        ''' </summary>
        Private Sub AttachedTo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
            Try
                ' With AllowUpdate False the box is also ReadOnly after RefreshUI, and this exit
                ' keeps any Text change made in code from being saved.
                If AllowUpdate = False Then Exit Sub
                If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then

                    Try
                        Select Case ACTTable.ToUpper
                            Case "Group".ToUpper

                            Case "Company".ToUpper


                            Case "Opportunity".ToUpper


                            Case "Contact".ToUpper

                                If ACTContactFieldDescriptor IsNot Nothing Then

                                    If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts() IsNot Nothing Then
                                        ' The text is written back only where one contact is attached.
                                        Dim newContactList As ContactList = CustomSubEntity.ContactsListAttachedREOrder(HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(), Multiline, ACTTableDisplay, ACTTableOrder)
                                        If newContactList.Count > 1 Then Exit Select
                                        For Each contactItem As Act.Framework.Contacts.Contact In newContactList
                                            ' The entire Text becomes the value of ACTField's
                                            ' descriptor on that contact, which is saved at once;
                                            ' RefreshLoadedViews then makes open ACT! views show
                                            ' the new value.
                                            ACTContactFieldDescriptor.SetValue(contactItem, Text)
                                            contactItem.Update()
                                            HostApplication.RefreshLoadedViews()
                                        Next
                                    End If
                                Else
                                End If

                            Case Else 'Custom

                        End Select
                    Catch ex As Exception
                        LogError.Write(ex, "RefreshUI: ACTTable:" & ACTTable)
                    End Try

                End If

            Catch ex As Exception

            End Try

        End Sub
#End Region

        ''' <summary>
        ''' Parameterless delegate that fixes the signature of ButtonClick, so handlers take no
        ''' arguments.
        ''' </summary>
        Public Delegate Sub CustomEventArgs()
    End Class
End Namespace
