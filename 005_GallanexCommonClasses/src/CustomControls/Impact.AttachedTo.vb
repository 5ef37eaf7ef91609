' Shows, in a read-only text box, the Act records (companies, contacts, groups or opportunities)
' or the custom parent record linked to the record currently selected in a BindingSource, and lets
' the user change or open those links. Two buttons placed over the box drive it: the "..." button
' opens a picker and writes the choice back to the current record, and the magnifier button sends
' the host application to the linked records. RefreshUI rebuilds the text from ACTTable and
' ACTField whenever the binding source's current item changes or a link is edited. Set ACTTable
' and ACTField before HostFramework, whose setter resolves the field descriptors once. Set
' EntityBindingSource before EntityManager, whose setter triggers the first refresh.
Imports Act.Framework
Imports Act.Shared.Events
Imports System.ComponentModel
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Shared
Imports Act.Shared.Collections
Imports System.Text.RegularExpressions
Imports Act.Framework.Database
Imports Act.UI
Imports Act.UI.Interface
Imports Act.Framework.CustomEntities
Imports Act.UI.Core
Imports Gallanex.Common.Views
Imports Act.Framework.Contacts
Imports Gallanex.Common.ImportEngine.Import
Imports Gallanex.Common.Toolkit
Imports Act.Framework.Base

Namespace CustomControls
''' <summary>
''' A TextBox subclass that hosts its own two buttons as child controls; the attributes describe how
''' it appears in the designer toolbox and property grid.
''' </summary>
<ToolboxBitmap(GetType(TextBox))> _
<Description("ACT! Table ")> _
<Category("ACT!")> _
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(Drawing.Design.UITypeEditor))> _
<Localizable(True)> _
<Browsable(True)> _
Public Class AttachedTo
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' The picker button. Its Click runs btn_Click, which chooses a picker by ACTTable and writes
    ''' the selection to the current record.
    ''' </summary>
    Friend WithEvents btn As New Button
    ''' <summary>
    ''' The navigation button. Its Click runs btnNav_Click to open the linked records;
    ''' me_TextChanged and RefreshUI enable it only while the box shows linked text.
    ''' </summary>
    Friend WithEvents btnNav As New Button

    ''' <summary>
    ''' Lays out both buttons as children pinned to the right edge of the box, then fixes the width
    ''' and keeps the control out of keyboard tabbing.
    ''' </summary>
    Sub New()
        btn.Text = "..."
        ' Each button is two pixels wider than the box is tall; with a Height of 20, for example,
        ' btn is 22 by 20.
        btn.Size = New Size(Me.Height + 2, Me.Height)
        btn.UseVisualStyleBackColor = True
        btn.FlatStyle = FlatStyle.System
        Me.Controls.Add(btn)
        ' Placed flush with the right edge at the width current at this moment; MyBase_Resize
        ' moves it again once Width is set to 300 below.
        btn.Location = New Point(Me.Width - btn.Width, 0)
        btn.Visible = True
        btn.BringToFront()

        btnNav.Image = Utilities.Images.GetEmbeddedBitmapTransparent("magnify_Small.png")
        btnNav.Text = ""

        btnNav.Size = New Size(Me.Height + 2, Me.Height)
        btnNav.Font = New Drawing.Font("Arial", 8, FontStyle.Italic, GraphicsUnit.Pixel)
        btnNav.ForeColor = Color.Blue
        btnNav.UseVisualStyleBackColor = True
        btnNav.FlatStyle = FlatStyle.Standard
        Me.Controls.Add(btnNav)
        ' btnNav sits left of btn and overlaps it by 3 pixels. With a width of 300 and both
        ' buttons 22 wide, btn starts at x = 278 and btnNav at 300 - 22 - 22 + 3 = 259.
        btnNav.Location = New Point(Me.Width - btnNav.Width - btn.Width + 3, 0)
        btnNav.Visible = True
        btnNav.BringToFront()

        btn.Cursor = Cursors.Hand
        btnNav.Cursor = Cursors.Hand

        ' Click handlers are wired only outside design mode, so clicks in the designer open no
        ' pickers.
        If Me.DesignMode Then
        Else
            AddHandler btn.Click, AddressOf btn_Click
            AddHandler btnNav.Click, AddressOf btnNav_Click
        End If
        ' Setting Width raises Resize, which repositions both buttons for the 300-pixel width.
        Me.Width = 300
        ' With TabStop False the box is skipped when the user tabs through the form, and the high
        ' TabIndex puts it last if tabbing is turned on later.
        Me.TabIndex = 999
        Me.TabStop = False
    End Sub

    ''' <summary>
    ''' Called after a new EntityManager is assigned, turning the control back on.
    ''' </summary>
    Private Sub SetVisibleControls()
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Opens the records linked to the current record. For the four built-in tables, a single
    ''' linked record is made current and shown directly, and several open the matching list view.
    ''' For any other ACTTable, the parent record named by the ParentEntityID and ParentEntityName
    ''' fields is opened in the item editor.
    ''' </summary>
    Public Sub btnNav_Click(sender As Object, e As EventArgs)

        Try

            Dim thisArgs As New Gallanex.Common.Classes.CustomEventArgs
            ' ButtonClick is Shared, so its handlers receive clicks from every instance of this
            ' control, with no sender or arguments.
            RaiseEvent ButtonClick()

            If Not thisArgs.Cancel Then

                Select Case ACTTable

                    Case "Company"


                        ' GetCompanies(Nothing) asks for the linked companies with no sort order.
                        Dim colcompanies As Act.Framework.Companies.CompanyList = EntityBindingSource.Current.GetCompanies(Nothing)
                        ' With no linked company the click does nothing.
                        If colcompanies.Count = 0 Then

                        ElseIf colcompanies.Count = 1 Then
                            HostApplication.ApplicationState.CurrentCompany = colcompanies.Item(0)
                            ACTAPPFunctions.ShowCompany(HostApplication, colcompanies.Item(0))
                        Else

                            ' With several companies the list view is opened first and then given
                            ' the linked companies as its current list.
                            HostApplication.UICompanyManager.ShowListView()
                            HostApplication.ApplicationState.CurrentCompanyList = colcompanies

                        End If

                    Case "Contact"

                        Dim colContacts As Act.Framework.Contacts.ContactList = Nothing
                        colContacts = EntityBindingSource.Current.GetContacts(Nothing)

                        ' A Nothing or empty contact list does nothing.
                        If colContacts IsNot Nothing AndAlso colContacts.Count > 0 Then
                            If colContacts.Count = 1 Then
                                HostApplication.ApplicationState.CurrentContact = colContacts.Item(0)
                                ACTAPPFunctions.ShowContact(HostApplication, colContacts.Item(0))
                            Else
                                ' With several contacts the list view opens and the first contact
                                ' becomes current, whereas the company branch hands over the whole
                                ' list.
                                HostApplication.UIContactManager.ShowListView()
                                HostApplication.ApplicationState.CurrentContact = colContacts.Item(0)

                            End If
                        End If

                    Case "Group"


                        Dim colGroups As Act.Framework.Groups.GroupList = Nothing
                        colGroups = EntityBindingSource.Current.GetGroups(Nothing)
                        If colGroups IsNot Nothing AndAlso colGroups.Count > 0 Then
                            If colGroups.Count = 1 Then
                                HostApplication.ApplicationState.CurrentGroup = colGroups.Item(0)
                                ACTAPPFunctions.ShowGroup(HostApplication, colGroups.Item(0))
                            Else
                                ' With several groups the list view opens and the first group
                                ' becomes current, as for contacts.
                                HostApplication.UIGroupManager.ShowListView()
                                HostApplication.ApplicationState.CurrentGroup = colGroups.Item(0)

                            End If
                        End If

                    Case "Opportunity"
                        Dim colOpportunity As Act.Framework.Opportunities.OpportunityList = Nothing
                        colOpportunity = EntityBindingSource.Current.GetOpportunities(Nothing)
                        If colOpportunity IsNot Nothing AndAlso colOpportunity.Count > 0 Then
                            If colOpportunity.Count = 1 Then
                                HostApplication.ApplicationState.CurrentOpportunity = colOpportunity.Item(0)
                                ACTAPPFunctions.ShowOpportunity(HostApplication, colOpportunity.Item(0))
                            Else
                                HostApplication.UIOpportunityManager.ShowListView()
                                HostApplication.ApplicationState.CurrentOpportunity = colOpportunity.Item(0)
                            End If
                        End If
                    Case Else

                        Dim parentid As String = String.Empty
                        Dim parentname As String = String.Empty
                        ' The parent link is stored on the current record as two strings: the
                        ' parent's GUID and its table name. CType of a Nothing value yields
                        ' Nothing, which VB's = treats as equal to String.Empty, so a missing
                        ' value also counts as unattached.
                        parentid = CType(EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                        parentname = CType(EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                        ' Or evaluates both sides; either value being empty means the record has
                        ' no parent.
                        If parentid = String.Empty Or parentname = String.Empty Then
                            MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' New Guid throws FormatException for a malformed id; the Catch below
                            ' logs it and the click does nothing more. The parent is looked up in
                            ' EntityManagerParent, the manager for ACTTable.
                            Dim PARENTENTITY As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(parentid), EntityManagerParent)
                            If PARENTENTITY IsNot Nothing Then
                                ' Opens the parent in view mode. A GUID that matches no record
                                ' leaves PARENTENTITY as Nothing, and nothing opens.
                                CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode.VIEW, EntityTabMode.normal, PARENTENTITY, Nothing, EntityManagerParent)
                            End If
                        End If

                End Select

            End If
        Catch ex As Exception
            ' Any failure during navigation is logged and not rethrown, so the click never raises
            ' an exception to the form.
            Gallanex.Common.Utilities.LogError.Write(ex, "btnNav_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on ACTTable to the matching picker method, and treats any other table name as a
    ''' custom table whose parent record is picked. Each picker method updates and saves the current
    ''' record itself.
    ''' </summary>
    Public Sub btn_Click(sender As Object, e As EventArgs)
        Try
            Dim thisArgs As New Gallanex.Common.Classes.CustomEventArgs
            RaiseEvent ButtonClick()


            If Not thisArgs.Cancel Then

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
            End If
            ' After the picker closes, an open item-edit form of this type redraws so that fields
            ' depending on the links show current values. This runs even when the picker changed
            ' nothing.
            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                CType(Me.FindForm, frmSubEntityItemEditGallanex).RefreshUI()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtAttachedTo_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the contact picker for the current record and stores the result. Nothing from the
    ''' picker leaves the record as it is, an empty list clears all linked contacts, and any other
    ''' list replaces them; the record is then saved and the text refreshed.
    ''' </summary>
    Private Sub AttachContacts()
        Try
            ' With no binding source there is no current record to attach to.
            If EntityBindingSource Is Nothing Then Exit Sub

            Dim colcontact As Act.Framework.Contacts.ContactList


            ' The ExtendedPickerForm network preference must equal "TRUE" to pass True here.
            ' PreferencesNetwork exists only after HostFramework is set; before that the flag
            ' stays False.
            Dim blnUserOnly As Boolean = False
            If PreferencesNetwork IsNot Nothing Then
                blnUserOnly = IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False)
            End If

            ' OpenPickerEmpty and OpenPickerCompanyContacts shape what the picker shows at first;
            ' the mode argument marks this as a runtime call.
            colcontact = CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, EntityBindingSource.Current, "Contact", blnUserOnly, OpenPickerEmpty, OpenPickerCompanyContacts, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime)
            If colcontact IsNot Nothing Then
                ' An empty selection means "remove all" rather than being ignored; ClearContacts
                ' needs the concrete sub-entity type, hence the cast.
                If colcontact.Count = 0 Then
                    CType(EntityBindingSource.Current, Gallanex.Common.Classes.CustomSubEntityGallanex).ClearContacts()
                Else
                    EntityBindingSource.Current.SetContacts(colcontact)
                End If

                ' Update saves the new links before the UI reads them back.
                EntityBindingSource.Current.Update()
                ' On the activities edit form the same selection also fills its user and non-user
                ' lists.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                    CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).SetUserList(colcontact)
                    CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).SetNonUsersList(colcontact)
                End If
                ' Rebuilds the box text from the links just saved, through the same path the
                ' binding source event uses.
                EntityChanged(EntityBindingSource, Nothing)
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtContact_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern as AttachContacts for opportunities: Nothing leaves the record
    ''' alone, an empty list clears the links, and anything else replaces them, followed by a save
    ''' and a refresh. The picker receives the opportunity entity text read from preferences in the
    ''' HostFramework setter.
    ''' </summary>
    Private Sub AttachOpportunity(ByVal HostFramework As ActFramework)
        Try
            If EntityBindingSource Is Nothing Then Exit Sub

            Dim colOpportunity As Act.Framework.Opportunities.OpportunityList
            colOpportunity = CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityOpportunityText)
            If colOpportunity IsNot Nothing Then
                If colOpportunity.Count = 0 Then
                    CType(EntityBindingSource.Current, Gallanex.Common.Classes.CustomSubEntityGallanex).ClearOpportunities()
                Else
                    EntityBindingSource.Current.SetOpportunities(colOpportunity)
                End If

                EntityBindingSource.Current.Update()
                EntityChanged(EntityBindingSource, Nothing)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern for groups, passing the group entity text to the picker.
    ''' </summary>
    Private Sub AttachGroups(ByVal HostFramework As ActFramework)
        Try
            If EntityBindingSource Is Nothing Then Exit Sub

            Dim colGroups As Act.Framework.Groups.GroupList
            colGroups = CustomSubEntity.GetGroupsFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityGroupText)
            If colGroups IsNot Nothing Then
                If colGroups.Count = 0 Then
                    CType(EntityBindingSource.Current, Gallanex.Common.Classes.CustomSubEntityGallanex).ClearGroups()
                Else
                    EntityBindingSource.Current.SetGroups(colGroups)
                End If

                EntityBindingSource.Current.Update()
                EntityChanged(EntityBindingSource, Nothing)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtGroup_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern for companies, passing the company entity text to the picker.
    ''' </summary>
    Private Sub AttachCompanies(ByVal HostFramework As ActFramework)
        Try
            If EntityBindingSource Is Nothing Then Exit Sub
            Dim colCompanies As Act.Framework.Companies.CompanyList
            colCompanies = CustomSubEntity.GetCompaniesFromPicker(HostFramework, EntityBindingSource.Current, _ACTEntityCompanyText)
            If colCompanies IsNot Nothing Then
                If colCompanies.Count = 0 Then
                    CType(EntityBindingSource.Current, Gallanex.Common.Classes.CustomSubEntityGallanex).ClearCompanies()
                Else
                    EntityBindingSource.Current.SetCompanies(colCompanies)
                End If

                EntityBindingSource.Current.Update()
                EntityChanged(EntityBindingSource, Nothing)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtCompany_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Picks one record of the custom table named by ACTTable and stores its GUID and ACTTable in
    ''' the current record's parent-link fields, then refreshes. A permission failure is shown to
    ''' the user; any other failure is logged.
    ''' </summary>
    Private Sub AttachToParent()

        Dim cur As Cursor
        Try

            cur = Cursor.Current
            ' A wait cursor shows while the picker form loads; the saved cursor is put back after
            ' the dialog closes.
            Cursor.Current = Cursors.WaitCursor
            Dim bCompaniesOnly As Boolean = True


            ' Using disposes the picker form whatever the dialog result.
            Using form As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, ACTTable, Nothing, False, Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ACTApplication)
            Dim result As DialogResult = form.ShowDialog(HostApplication)

            If result = DialogResult.OK Then
                ' Only the first selected entity is stored, so the parent link holds a single
                ' record. The name field receives ACTTable, the table the picker was opened for.
                EntityIDFieldDescriptor.SetValue(EntityBindingSource.Current, form.SelectedEntityList(0).ID.ToString)
                EntityNameFieldDescriptor.SetValue(EntityBindingSource.Current, ACTTable)
                RefreshUI(Nothing)
            ElseIf result = DialogResult.Abort Then
                MessageBox.Show("Not implemented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            End Using

            Cursor.Current = cur

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachToParent")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps both buttons on the right edge as the width changes, using the constructor's
    ''' horizontal offsets but two pixels higher.
    ''' </summary>
    Public Sub MyBase_Resize() Handles MyBase.Resize
        btn.Location = New Point(Me.Width - btn.Width, -2)
        btnNav.Location = New Point(Me.Width - btnNav.Width - btn.Width + 3, -2)
    End Sub
    ''' <summary>
    ''' Empty text means nothing is linked, so navigation is turned off. RefreshUI also sets the
    ''' state explicitly, and this handler keeps it in step with text set anywhere else.
    ''' </summary>
    Public Sub me_TextChanged() Handles MyBase.TextChanged

        If Me.Text = String.Empty Then
            btnNav.Enabled = False
        Else
            btnNav.Enabled = True
        End If
    End Sub

    <Browsable(True)> _
    <Category("ACT!")> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName As String
        Get
            Return ACTTable
        End Get
        Set(value As String)
            _EntityName = value
        End Set
    End Property
    <Browsable(True)> _
    Public Property EntityDescriptor As CustomEntityDescriptor
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The manager for this control's own sub-entity type, which supplies the ParentEntityID and
    ''' ParentEntityName field descriptors. Assigning a non-Nothing manager triggers RefreshUI, so
    ''' EntityBindingSource, HostFramework and the table settings should already be set.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If value Is Nothing Then
            Else
                RefreshUI(Nothing)
                SetVisibleControls()
            End If
        End Set
        Get
            Return _EntityManager
        End Get
    End Property
    Private _EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The manager for the custom table named by ACTTable. It is resolved on the first read once
    ''' HostFramework exists and then cached, so a later change to ACTTable does not replace it
    ''' unless this property is set again. Until HostFramework is set, reads return Nothing and
    ''' cache nothing.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If HostFramework IsNot Nothing Then
                If _EntityManagerParent Is Nothing Then
                    _EntityManagerParent = CustomSubEntity.GetEntityManager(HostFramework, ACTTable)
                End If
            End If
            Return _EntityManagerParent
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerParent = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning a source subscribes EntityChanged to its CurrentItemChanged, so moving to another
    ''' record or editing the current one rebuilds the text.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBindingSource As System.Windows.Forms.BindingSource
        Set(value As System.Windows.Forms.BindingSource)
            _EntityBindingSource = value
            If value IsNot Nothing Then
                ' Removing the handler before adding it stops a repeated assignment of the same
                ' source from subscribing twice and refreshing twice per change.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
        Get
            Return _EntityBindingSource
        End Get
    End Property
    <Browsable(False)> _
    Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Reads EntityDescriptor directly, so this throws NullReferenceException while
    ''' EntityDescriptor is unset.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    <Browsable(False)> _
    Public Property EntityIcon As Drawing.Icon
    <Browsable(False)> _
    Public Property EntityBitMap As Drawing.Bitmap
    ''' <summary>
    ''' The field on this control's own records that holds the parent's GUID as a string. It is
    ''' found by alias in EntityManager on the first read and cached, and it stays Nothing while
    ''' EntityManager is Nothing.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityIDFieldDescriptor As CustomEntityFieldDescriptor
        Set(value As CustomEntityFieldDescriptor)
            _EntityIDFieldDescriptor = value
        End Set
        Get
            If EntityManager IsNot Nothing Then
                If _EntityIDFieldDescriptor Is Nothing Then
                    _EntityIDFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                End If
            End If
            Return _EntityIDFieldDescriptor
        End Get
    End Property
    ''' <summary>
    ''' The companion field that holds the parent's table name, resolved and cached the same way as
    ''' EntityIDFieldDescriptor.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityNameFieldDescriptor As CustomEntityFieldDescriptor
        Set(value As CustomEntityFieldDescriptor)
            _EntityNameFieldDescriptor = value
        End Set
        Get
            If EntityManager IsNot Nothing Then
                If _EntityNameFieldDescriptor Is Nothing Then
                    _EntityNameFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                End If
            End If
            Return _EntityNameFieldDescriptor
        End Get
    End Property

    ''' <summary>
    ''' Parameterless delegate for ButtonClick, so handlers get no sender or arguments.
    ''' </summary>
    Public Delegate Sub CustomEventArgs()
    Public Shared Event ButtonClick As CustomEventArgs

#Region "ACT ATTRIBUTES"
#Region "FIELDS"

    ''' <summary>
    ''' Drives behaviour throughout. "Company", "Contact", "Group" and "Opportunity" select the
    ''' built-in tables, and any other value is taken as the name of the custom table that holds the
    ''' parent. The click handlers match it as written, while RefreshUI, the Validating handler and
    ''' the HostFramework setter compare upper-cased text.
    ''' </summary>
    <TypeConverter(GetType(ACTTableTypeConverter))> _
    Public Property ACTTable As String
        Get
            Return _ACTTable
        End Get
        Set(value As String)
            _ACTTable = value
        End Set
    End Property
    ''' <summary>
    ''' Names the field of the linked records to show. The values "Company", "Group Name",
    ''' "Opportunity Name", and "Contact"/"Contacts" (with ShowContactAndCompany) show the formatted
    ''' list text instead of joined field values. The HostFramework setter reads it, so set it
    ''' first.
    ''' </summary>
    <Category("Custom")> _
    <Browsable(True)> _
    <Description("Set the ACT! field to bind to")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField As String = "Contact"

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity As String = String.Empty
    <Browsable(False)> _
    Public Property ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    ''' <summary>
    ''' Field descriptors resolved in the HostFramework setter, one per kind of table; only the one
    ''' matching ACTTable is filled.
    ''' </summary>
    <Browsable(False)> _
    Public Property ACTContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
    <Browsable(False)> _
    Public Property ACTCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
    <Browsable(False)> _
    Public Property ACTGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
    <Browsable(False)> _
    Public Property ACTOpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    <Browsable(False)> _
    Public Property ACTCustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    <Browsable(False)> _
    Public Property ACTFieldType As Act.Framework.Database.FieldDataType

#Region "Browsable False"
    ''' <summary>
    ''' The getter answers from ACTTable alone: False for the four built-in tables and True for
    ''' custom tables.
    ''' </summary>
    <Description("Is this control bindable to an ACT! field ")> _
    <Browsable(False)> _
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
                Case Else
                    Return True
            End Select
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Boolean and exposed as its string form. CBool accepts "True", "False" and
    ''' numeric strings, and throws InvalidCastException for other text.
    ''' </summary>
    <Category("ACT!") _
    , DefaultValue(True) _
    , Browsable(False) _
    , Description("Can the end-user remove this control from the form.") _
    , TypeConverter(GetType(DesignerTypeConverter))>
    Public Property ACTisRemovable As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    <Browsable(False)> _
    Public Property FieldDescriptor As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(value As CustomEntityFieldDescriptor)
        End Set
    End Property

    Public Property ButtonStyle As String
        Get
            Return Nothing
        End Get
        Set(value As String)
        End Set
    End Property
#End Region

#End Region

#End Region

    ''' <summary>
    ''' Entity texts passed to the pickers. The HostFramework setter overwrites the four non-custom
    ''' ones from network preferences, so these literals apply only until that setter runs.
    ''' </summary>
    Private _ACTEntityContactText As String = "Contact"
    Private _ACTEntityGroupText As String = "Group"
    Private _ACTEntityCompanyText As String = "Company"
    Private _ACTEntityOpportunityText As String = "Opportunity"
    Private _ACTEntityCustomTableText As String = "CustomTable"
    Private _ACTVerifyContactWhenAdding As Boolean = True
    ''' <summary>
    ''' The default table is Contact, matching ACTField's default.
    ''' </summary>
    Private _ACTTable As String = "Contact"
    Private _ACTTableDisplay As String = "Contacts and Users ( ACT! default)"
    Private _AllowUpdate As Boolean = False
    Private _ShowButton As Boolean = True
    Private _ShowNavButton As Boolean = True
    Private _ShowContactAndCompany As Boolean = True
    Private _OpenPickerEmpty As Boolean = False
    Private _OpenPickerCompanyContacts As Boolean = False

    ''' <summary>
    ''' Shows or hides the picker button at once, independently of Enabled or ReadOnly.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(True)>
    <Browsable(True)>
    <Description("Show the picklist button on the text box.")>
    Public Property ShowButton As Boolean
        Get
            Return _ShowButton
        End Get
        Set(value As Boolean)
            _ShowButton = value
            btn.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' RefreshUI reads this to set ReadOnly, and the Validating handler writes the edited text back
    ''' only when it is True. A change takes effect on the next refresh.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(False)>
    <Browsable(True)>
    <Description("Allow updating the attached contact record.")>
    Public Property AllowUpdate As Boolean
        Get
            Return _AllowUpdate
        End Get
        Set(value As Boolean)
            _AllowUpdate = value
        End Set
    End Property
    ''' <summary>
    ''' Affects visibility only; RefreshUI still switches Enabled on the hidden button.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(True)>
    <Browsable(True)>
    <Description("Show the navigation button on the text box.")>
    Public Property ShowNavButton As Boolean
        Get
            Return _ShowNavButton
        End Get
        Set(value As Boolean)
            _ShowNavButton = value
            btnNav.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' Only the contact picker receives this value; the other pickers do not get it.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(False)>
    <Browsable(True)>
    <Description("Open the picker form with no contacts selected. ( Contact picker only.)")>
    Public Property OpenPickerEmpty As Boolean
        Get
            Return _OpenPickerEmpty
        End Get
        Set(value As Boolean)
            _OpenPickerEmpty = value
        End Set
    End Property
    ''' <summary>
    ''' Like OpenPickerEmpty, this is passed only to the contact picker.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(False)>
    <Browsable(True)>
    <Description("Open the picker form displaying only contacts attached to the current companies attached.")>
    Public Property OpenPickerCompanyContacts As Boolean
        Get
            Return _OpenPickerCompanyContacts
        End Get
        Set(value As Boolean)
            _OpenPickerCompanyContacts = value
        End Set
    End Property
    ''' <summary>
    ''' Matters only when ACTTable is Contact and ACTField is "Contact" or "Contacts". When it is
    ''' False, those fields fall back to joining the values of ACTContactFieldDescriptor.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(True)>
    <Browsable(True)>
    <Description("Show Contact [Company Name] pattern.")>
    Public Property ShowContactAndCompany As Boolean
        Get
            Return _ShowContactAndCompany
        End Get
        Set(value As Boolean)
            _ShowContactAndCompany = value
        End Set
    End Property

    ''' <summary>
    ''' Passed, together with ACTTableOrder, to the list-text formatters and to the contact
    ''' reordering in RefreshUI and the Validating handler.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue("Contacts and Users ( ACT! default)")>
    <Browsable(True)>
    <Description("The display contents of the list")>
    <TypeConverter(GetType(ACTTableDisplayConverter))>
    Public Property ACTTableDisplay As String
        Get
            Return _ACTTableDisplay
        End Get
        Set(value As String)
            _ACTTableDisplay = value
        End Set
    End Property
    ''' <summary>
    ''' The default "LastName" matches its DefaultValue attribute, so the designer does not write it
    ''' out unless it is changed.
    ''' </summary>
    Private _ACTTableOrder As String = "LastName"
    <Category("Custom")>
    <DefaultValue("LastName")>
    <Browsable(True)>
    <Description("The display order of the list")>
    <TypeConverter(GetType(ACTContactTableFieldList))>
    Public Property ACTTableOrder As String
        Get
            Return _ACTTableOrder
        End Get
        Set(value As String)
            _ACTTableOrder = value
        End Set
    End Property
    ''' <summary>
    ''' Both must be set before any linked data is read; RefreshUI, the pickers and navigation use
    ''' them without checking for Nothing.
    ''' </summary>
    Private _HostFramework As ActFramework
    Private _HostApplication As ActApplication
    <Browsable(False)> _
    Public Property HostApplication As ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As ActApplication)
            _HostApplication = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the framework loads the network preferences, reads the entity texts and resolves the
    ''' field descriptor for ACTTable and ACTField. When ACTField matches nothing it falls back to
    ''' the table's name field. Setting Nothing changes only the stored value.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
            ' Any failure while resolving preferences or descriptors is logged. The descriptors
            ' keep their previous values, and RefreshUI shows an empty box for a missing
            ' descriptor.
            Try
                If Not _HostFramework Is Nothing Then
                    ' The preferences are built from a folder under the user's Personal folder,
                    ' the framework's workgroup path and the current database, so their values can
                    ' differ from one database to another.
                    PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\" _
                                                                , HostFramework.SupplementalFileManager.Workgroup.Path.ToString _
                                                                , HostFramework.CurrentDatabase)
                    ' These entity texts replace the literal defaults; the group, company and
                    ' opportunity pickers receive them.
                    _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                    _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                    _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                    _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")
                    ' Upper-casing both sides makes the match case-insensitive, so "company" and
                    ' "COMPANY" select the same branch.
                    Select Case ACTTable.ToUpper
                        Case "Company".ToUpper
                            ' ACTField is tried first; if it names no company field, the lookup
                            ' falls back to "Company".
                            ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ACTField, _HostFramework)
                            If ACTCompanyFieldDescriptor Is Nothing Then
                                ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Company", _HostFramework)
                            End If
                        Case "Contact".ToUpper
                            ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ACTField, _HostFramework)
                            If ACTContactFieldDescriptor Is Nothing Then
                                ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Contact", _HostFramework)
                            End If

                        Case "Group".ToUpper

                            ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ACTField, _HostFramework)
                            If ACTGroupFieldDescriptor Is Nothing Then
                                ' The group fallback is "Group Name", the value RefreshUI treats
                                ' as the formatted group list.
                                ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY("Group Name", HostFramework)
                            End If


                        Case "Opportunity".ToUpper
                            ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(_HostFramework, ACTField)
                            If ACTOpportunityFieldDescriptor Is Nothing Then
                                ' The opportunity fallback is "Opportunity Name", which matches
                                ' RefreshUI's formatted-list case.
                                ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(_HostFramework, "Opportunity Name")
                            End If
                        Case Else

                            ' Custom tables use the parent manager, resolved on demand from the
                            ' HostFramework just assigned, and look ACTField up among the parent's
                            ' fields. With no manager the descriptor stays as it was.
                            If EntityManagerParent IsNot Nothing Then
                                ACTCustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManagerParent)
                            End If
                    End Select


                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "AttachedTo:HostFramework")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Built in the HostFramework setter; Nothing until then, which AttachContacts checks.
    ''' </summary>
    Private PreferencesNetwork As Preferences_Impact = Nothing

    Private _EntityName As String = String.Empty


    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property

    Private _isEnabled As Boolean = True
    ''' <summary>
    ''' Changes only the background colour and repaints; the control's own Enabled property is left
    ''' as it is.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Set(ByVal Value As Boolean)
            _isEnabled = Value
            If Value = False Then
                ' Disabling copies the parent's background colour, or the inherited default when
                ' there is no parent control yet.
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
        Get
            Return _isEnabled
        End Get
    End Property

    Private _isVisible As Boolean = True
    ''' <summary>
    ''' Stores the flag and repaints; Visible is not changed.
    ''' </summary>
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Set(ByVal Value As Boolean)
            _isVisible = Value
            Me.Invalidate()
        End Set
        Get
            Return _isVisible
        End Get
    End Property
    Private _tooltip As String = String.Empty
    <Browsable(True)> _
    <Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal persistString As String)
            _tooltip = persistString
            Me.Invalidate()
        End Set
    End Property

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If Me.Enabled = False Then
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If
        If Me.Enabled = False Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If

    End Sub
    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing

    Dim _EntityBindingSource As BindingSource = Nothing
    Private Sub Me_Changed() Handles MyBase.TextChanged
        Try
            Dim dummy As String = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the shown text and the navigation button's state from the current record of
    ''' EntityBindingSource. Every path ends either with text and btnNav on, or with an empty box
    ''' and btnNav off, so the button follows whether anything is linked. RefreshUI does not read
    ''' sender.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)

        Try
            ' Without a manager nothing is configured yet, and the box keeps its previous text and
            ' state.
            If EntityManager Is Nothing Then Exit Sub
            ' Enabled is forced on at each refresh; editing is controlled by ReadOnly, not
            ' Enabled.
            Me.Enabled = True
            If AllowUpdate Then
                Me.ReadOnly = False
            Else
                Me.ReadOnly = True
            End If
            ' EntityBindingSource must be set before the first refresh; otherwise the
            ' NullReferenceException raised here is logged by the outer Catch and the box keeps
            ' its previous text.
            If EntityBindingSource.Current Is Nothing Then
                Me.Text = String.Empty
                btnNav.Enabled = False
            Else
                ' Only the custom sub-entity records carry links, so any other current item gets
                ' an empty box.
                If TypeOf (EntityBindingSource.Current) Is CustomSubEntityGallanex Then
                    Try
                        Select Case ACTTable.ToUpper
                            Case "Group".ToUpper
                                ' The group name field is found by its data member first and by
                                ' its display name as a fallback. The groups are requested sorted
                                ' by it in descending order before formatting.
                                If ACTField.ToUpper = "Group Name".ToUpper Then
                                    Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                                    If GroupFieldDescriptor Is Nothing Then GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                                    Dim Sort(0) As SortCriteria
                                    Sort(0) = New SortCriteria(GroupFieldDescriptor, ListSortDirection.Descending)

                                    If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Sort) IsNot Nothing Then
                                        ' GetGroupListText formats the whole list, using Multiline
                                        ' and the display and order settings.
                                        Me.Text = CustomSubEntity.GetGroupListText(HostFramework, _
                                                                                  CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Sort), _
                                                                                  Multiline, _
                                                                                  ACTTableDisplay, ACTTableOrder)
                                        btnNav.Enabled = True
                                    Else
                                        Me.Text = String.Empty
                                        btnNav.Enabled = False
                                    End If
                                Else

                                    ' For other group fields, the values of
                                    ' ACTGroupFieldDescriptor are joined with ", ". Two groups
                                    ' whose values are A and B give "A, B", in the order GetGroups
                                    ' returns them.
                                    Dim colGroups As SortCriteria() = New SortCriteria() {New SortCriteria(ACTGroupFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)}
                                    If ACTGroupFieldDescriptor IsNot Nothing Then
                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(colGroups) IsNot Nothing Then
                                            Dim txt As String = String.Empty
                                            For Each A As Act.Framework.Groups.Group In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(colGroups)
                                                ' IIf adds the separator only once txt already holds
                                                ' a value, so no separator leads the text.
                                                txt = txt + IIf(txt = String.Empty, "", ", ") + ACTGroupFieldDescriptor.GetValue(A).ToString
                                            Next
                                            Me.Text = txt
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
                                If ACTField.ToUpper = "Company".ToUpper Then
                                    ' The company name field is found the same way as the group
                                    ' name field: by data member first, then by display name.
                                    Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                                    If CompanyFieldDescriptor Is Nothing Then CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                                    Dim Sort(0) As SortCriteria
                                    Sort(0) = New SortCriteria(CompanyFieldDescriptor, ListSortDirection.Descending)
                                    If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Sort) IsNot Nothing Then
                                        Me.Text = CustomSubEntity.GetCompanyListText(HostFramework, _
                                                                                  CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Sort), _
                                                                                  Multiline, _
                                                                                  ACTTableDisplay, ACTTableOrder)
                                        btnNav.Enabled = True
                                    Else
                                        Me.Text = String.Empty
                                        btnNav.Enabled = False
                                    End If

                                Else

                                    ' Other company fields are joined with ", " exactly as in the
                                    ' group branch.
                                    Dim colCompany As SortCriteria() = New SortCriteria() {New SortCriteria(ACTCompanyFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)}
                                    If ACTCompanyFieldDescriptor IsNot Nothing Then
                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(colCompany) IsNot Nothing Then
                                            Dim txt As String = String.Empty
                                            For Each A As Act.Framework.Companies.Company In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(colCompany)
                                                txt = txt + IIf(txt = String.Empty, "", ", ") + ACTCompanyFieldDescriptor.GetValue(A).ToString
                                            Next
                                            Me.Text = txt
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
                                ' Opportunity Name is looked up only by its display name in upper
                                ' case, with no data-member lookup first.
                                If ACTField.ToUpper = "Opportunity Name".ToUpper Then
                                    Dim OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME")
                                    Dim Sort(0) As SortCriteria
                                    Sort(0) = New SortCriteria(OpportunityFieldDescriptor, ListSortDirection.Descending)
                                    If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(Sort) IsNot Nothing Then
                                        Me.Text = CustomSubEntity.GetOpportunityListText(HostFramework, _
                                                                                  EntityBindingSource.Current.GetOpportunities(Sort), _
                                                                                  Multiline, _
                                                                                  ACTTableDisplay, ACTTableOrder)
                                        btnNav.Enabled = True
                                    Else
                                        Me.Text = String.Empty
                                        btnNav.Enabled = False
                                    End If
                                Else

                                    If ACTOpportunityFieldDescriptor IsNot Nothing Then
                                        Dim colOpportunity As SortCriteria() = New SortCriteria() {New SortCriteria(ACTOpportunityFieldDescriptor, System.ComponentModel.ListSortDirection.Descending)}
                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(colOpportunity) IsNot Nothing Then
                                            Dim txt As String = String.Empty
                                            For Each A As Act.Framework.Opportunities.Opportunity In CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(colOpportunity)
                                                txt = txt + IIf(txt = String.Empty, "", ", ") + ACTOpportunityFieldDescriptor.GetValue(A).ToString
                                            Next
                                            Me.Text = txt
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

                                ' VB's And binds tighter than Or, so this reads as (ACTField is
                                ' CONTACT and ShowContactAndCompany) or (ACTField is CONTACTS and
                                ' ShowContactAndCompany). ACTField "contacts" with
                                ' ShowContactAndCompany False therefore takes the Else branch.
                                If ACTField.ToUpper = "Contact".ToUpper And ShowContactAndCompany Or ACTField.ToUpper = "Contacts".ToUpper And ShowContactAndCompany Then
                                    If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts IsNot Nothing Then

                                        ' GetContactListText formats the whole contact list with
                                        ' the Multiline, display and order settings.
                                        Me.Text = CustomSubEntity.GetContactListText(HostFramework _
                                                    , CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts _
                                                    , Multiline _
                                                    , ACTTableDisplay, ACTTableOrder)


                                        btnNav.Enabled = True
                                    Else
                                        Me.Text = String.Empty
                                        btnNav.Enabled = False
                                    End If
                                Else
                                    If ACTContactFieldDescriptor IsNot Nothing Then
                                        If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts IsNot Nothing Then

                                            ' Contacts are reordered by the display and order
                                            ' settings before their values are joined.
                                            Dim ContactFieldList As Act.Framework.Contacts.ContactList = CustomSubEntity.ContactsListAttachedREOrder(HostFramework _
                                                      , CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts _
                                                      , Multiline _
                                                      , ACTTableDisplay, ACTTableOrder)

                                            Dim txt As String = String.Empty
                                            For Each A As Act.Framework.Contacts.Contact In ContactFieldList

                                                ' A contact with no value still adds a separator
                                                ' once txt is non-empty: values A, Nothing, B give
                                                ' "A, , B". A leading Nothing adds nothing, because
                                                ' txt is still empty, so Nothing then B gives "B".
                                                If ACTContactFieldDescriptor.GetValue(A) IsNot Nothing Then
                                                    txt = txt + IIf(txt = String.Empty, "", ", ") + ACTContactFieldDescriptor.GetValue(A).ToString
                                                Else
                                                    txt = txt + IIf(txt = String.Empty, "", ", ")
                                                End If
                                            Next
                                            Me.Text = txt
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

                            Case Else

                                ' Custom tables show one field of the single parent record, read
                                ' through ACTCustomFieldDescriptor, which the HostFramework setter
                                ' took from the parent manager.
                                If ACTCustomFieldDescriptor IsNot Nothing Then
                                    Dim parentid As String = String.Empty
                                    Dim parentname As String = String.Empty
                                    ' The same Nothing-equals-empty rule applies as in
                                    ' btnNav_Click: a missing parent id or name clears the box.
                                    parentid = CType(EntityIDFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                                    parentname = CType(EntityNameFieldDescriptor.GetValue(EntityBindingSource.Current), String)
                                    If parentid = String.Empty Or parentname = String.Empty Then
                                        Me.Text = String.Empty
                                        btnNav.Enabled = False
                                        ' Exit Select skips the parent lookup below.
                                        Exit Select
                                    End If


                                    Dim PARENTENTITY As CustomSubEntityGallanex = Nothing
                                    ' A malformed GUID throws FormatException, which the inner
                                    ' Catch handles by clearing the box and logging the table
                                    ' name.
                                    PARENTENTITY = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(parentid), EntityManagerParent)
                                    If PARENTENTITY IsNot Nothing Then
                                        If ACTCustomFieldDescriptor IsNot Nothing Then
                                            If ACTCustomFieldDescriptor.GetValue(PARENTENTITY) IsNot Nothing Then
                                                Me.Text = ACTCustomFieldDescriptor.GetValue(PARENTENTITY).ToString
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


                                Else

                                    Me.Text = String.Empty
                                    btnNav.Enabled = False

                                End If

                        End Select
                    Catch ex As Exception
                        ' Any failure while reading links clears the box and turns navigation off,
                        ' so text from the previous record is not left showing.
                        Me.Text = String.Empty
                        btnNav.Enabled = False
                        Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTTable:" & ACTTable)
                    End Try
                Else
                    Me.Text = String.Empty
                    btnNav.Enabled = False

                End If
            End If

        Catch ex As Exception
            ' Failures outside the per-table block, such as a Nothing binding source, are logged
            ' and leave the box as it was.
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachedTo:RefreshUI")

        End Try
    End Sub

    ''' <summary>
    ''' Handles CurrentItemChanged and is also called directly after each picker; the sender is
    ''' passed on to RefreshUI, which does not read it.
    ''' </summary>
    Private Sub EntityChanged(sender As Object, e As EventArgs)
        RefreshUI(sender)
    End Sub

    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True

    Private _EntityIDFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    Private _EntityNameFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    ''' <summary>
    ''' Writes an edited contact field back when the box is validated, but only when AllowUpdate is
    ''' True and the current item is a custom sub-entity. e.Cancel is never set, so validation
    ''' always lets focus move on, and failures are logged or dropped.
    ''' </summary>
    Private Sub AttachedTo_Validating(sender As Object, e As CancelEventArgs) Handles MyBase.Validating

        Try
            If AllowUpdate = False Then
                Exit Sub
            End If
            ' A current item of any other type writes nothing. A Nothing binding source throws
            ' here, and the outer Catch discards the exception.
            If TypeOf (EntityBindingSource.Current) Is CustomSubEntityGallanex Then
                Try

                    ' Group, Company and Opportunity have empty cases, so their text is never
                    ' written back, even with AllowUpdate on.
                    Select Case ACTTable.ToUpper
                        Case "Group".ToUpper
                        Case "Company".ToUpper
                        Case "Opportunity".ToUpper
                        ' Only the contact table writes back, and only with one linked contact: the
                        ' box text joins the values of all linked contacts. The contact is saved,
                        ' and the loaded views are refreshed.
                        Case "Contact".ToUpper
                            If ACTContactFieldDescriptor IsNot Nothing Then

                                If CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts IsNot Nothing Then


                                    ' The same reordering as in RefreshUI is applied, so the list
                                    ' matches what was shown.
                                    Dim ContactFieldList As Act.Framework.Contacts.ContactList = CustomSubEntity.ContactsListAttachedREOrder(HostFramework _
                                                  , CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts _
                                                  , Multiline _
                                                  , ACTTableDisplay, ACTTableOrder)
                                    ' With no contacts the loop below does nothing; with exactly
                                    ' one, that contact receives the whole box text.
                                    If ContactFieldList.Count > 1 Then Exit Select
                                    For Each A As Act.Framework.Contacts.Contact In ContactFieldList
                                        ACTContactFieldDescriptor.SetValue(A, Me.Text)
                                        ' Update saves the contact before the host application's
                                        ' loaded views refresh to show the new value.
                                        A.Update()
                                        HostApplication.RefreshLoadedViews()

                                    Next
                                End If

                            Else


                            End If
                        Case Else


                    End Select

                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTTable:" & ACTTable)
                End Try
            Else

            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
