' A read-only masked text box with a "..." button that attaches ACT! contacts, companies, groups
' or opportunities to the current custom sub-entity and shows them as text. Setting HostFramework
' loads the entity labels from preferences and resolves a field descriptor from ACTTable and
' ACTField, so those two need to be set before it. At run time the button opens the picker that
' matches ACTTable through CustomSubEntity. The chosen list is written onto
' EntityBindingSource.Current, and EntityChanged is then called. EntityChanged also handles the
' binding source's CurrentItemChanged and runs RefreshUI, which rebuilds Text from the attached
' records once EntityManager is set.
#Region " Imports "

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Accounts
Imports Act.Framework.Companies
Imports act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Calendars
Imports Act.Framework.NotesAndHistory

Imports Act.Shared.Collections

Imports Gallanex.EntityRelations
Imports Gallanex.Common.Servers
Imports Gallanex.Common.Utilities

Namespace CustomControls
#End Region
    <Description("ACT! Table "), Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    <Browsable(True), Localizable(True), Category("ACT!")> _
Public Class AttachedTo
    Inherits MaskedTextBox

#Region " Host "

    ''' <summary>
    ''' Entity labels handed to the pickers as the entity's display name; these defaults hold until
    ''' the HostFramework setter reads replacements from preferences.
    ''' </summary>
    Private _ACTEntityContactText As String = "Contact"
    Private _ACTEntityGroupText As String = "Group"
    Private _ACTEntityCompanyText As String = "Company"
    Private _ACTEntityOpportunityText As String = "Opportunity"
    Private _ACTVerifyContactWhenAdding As Boolean = True

    ''' <summary>
    ''' Selects which picker the button opens and which branch RefreshUI takes; in RefreshUI any
    ''' value other than Group, Company or Opportunity is shown as contacts.
    ''' </summary>
    Private _ACTTable As String = "Contact"
    Private _ACTTableDisplay As String = "Contacts and Users ( ACT! default)"
    Private _ACTTableOrder As String = "LastName"

    Private _HostFramework As Act.Framework.ActFramework
    Private _HostApplication As Act.UI.ActApplication

    Private _ShowButton As Boolean = True
    Private _ShowContactAndCompany As Boolean = True
    Private _OpenPickerEmpty As Boolean = False
    Private _OpenPickerCompanyContacts As Boolean = False

    Friend WithEvents btn As System.Windows.Forms.Button = New System.Windows.Forms.Button

    ''' <summary>
    ''' Only the contact picker in AttachContacts receives this application reference; the other
    ''' pickers take just the framework.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostApplication() As Act.UI.ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value

            ' This block reads ACTTable and ACTField, so changing either one after HostFramework
            ' is assigned leaves the resolved descriptor as it was.
            Try
                ' The preferences come from the user's Documents folder and the workgroup path.
                ' Any failure here is logged, and entity labels not yet read keep their
                ' defaults, such as "Contact". PreferencesNetwork then stays Nothing.
                PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString())

                _ACTEntityContactText = PreferencesNetwork.GetValue("ACT.Entity.Contact.Text")
                _ACTEntityCompanyText = PreferencesNetwork.GetValue("ACT.Entity.Company.Text")
                _ACTEntityGroupText = PreferencesNetwork.GetValue("ACT.Entity.Group.Text")
                _ACTEntityOpportunityText = PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text")

                ' ACTTable is matched without regard to case. Each branch first looks up ACTField
                ' and falls back to the entity's name field when that lookup gives Nothing, so an
                ' ACTField that matches nothing, such as the default "Contact" on a company table,
                ' still leaves a descriptor. A table outside these four cases resolves none.
                Select Case ACTTable.ToUpper
                    Case "Company".ToUpper
                        ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ACTField, HostFramework)
                        If ACTCompanyFieldDescriptor Is Nothing Then ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Company", HostFramework)

                    Case "Contact".ToUpper
                        ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ACTField, HostFramework)
                        If ACTContactFieldDescriptor Is Nothing Then ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Contact", HostFramework)

                    Case "Group".ToUpper
                        ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ACTField, HostFramework)
                        If ACTGroupFieldDescriptor Is Nothing Then ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY("Group Name", HostFramework)

                    Case "Opportunity".ToUpper
                        ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ACTField)
                        If ACTOpportunityFieldDescriptor Is Nothing Then ACTOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Opportunity Name")

                End Select

            Catch ex As Exception
                Call LogError.Write(ex, "AttachedTo:HostFramework")
            End Try
        End Set
    End Property

    <TypeConverter(GetType(ACTTableTypeConverter))> _
    Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            ' Only the value is stored; descriptors are re-resolved only when HostFramework is set
            ' again.
            _ACTTable = value
        End Set
    End Property

    <Description("Show the picklist button on the text box."), Browsable(True), Category("Custom"), DefaultValue(True)> _
    Public Property ShowButton() As Boolean
        Get
            Return _ShowButton
        End Get
        Set(ByVal value As Boolean)
            _ShowButton = value
            ' The button's visibility follows this flag directly, both in the designer and at run
            ' time.
            btn.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Passed only to the contact picker in AttachContacts; the company, group and opportunity
    ''' pickers ignore it.
    ''' </summary>
    <Browsable(True), Description("Open the picker form with no contacts selected. ( Contact picker only.)"), Category("Custom"), DefaultValue(False)> _
    Public Property OpenPickerEmpty() As Boolean
        Get
            Return _OpenPickerEmpty
        End Get
        Set(ByVal value As Boolean)
            _OpenPickerEmpty = value
        End Set
    End Property

    ''' <summary>
    ''' Like OpenPickerEmpty, this reaches only the contact picker through AttachContacts.
    ''' </summary>
    <Description("Open the picker form displaying only contacts attached to the current companies attached."), Category("Custom"), Browsable(True), DefaultValue(False)> _
    Public Property OpenPickerCompanyContacts() As Boolean
        Get
            Return _OpenPickerCompanyContacts
        End Get
        Set(ByVal value As Boolean)
            _OpenPickerCompanyContacts = value
        End Set
    End Property

    ''' <summary>
    ''' Read only in RefreshUI's contact branch. When False, a "Contact" or "Contacts" field skips
    ''' the combined list text and is shown through ACTContactFieldDescriptor, one value per
    ''' contact.
    ''' </summary>
    <Category("Custom"), DefaultValue(True), Description("Show Contact [Company Name] pattern."), Browsable(True)> _
    Public Property ShowContactAndCompany() As Boolean
        Get
            Return _ShowContactAndCompany
        End Get
        Set(ByVal value As Boolean)
            _ShowContactAndCompany = value
        End Set
    End Property

    ''' <summary>
    ''' Handed, together with ACTTableOrder and Multiline, to the CustomSubEntity list-text builders
    ''' in RefreshUI.
    ''' </summary>
    <Description("The display contents of the list"), TypeConverter(GetType(ACTTableDisplayConverter)), DefaultValue("Contacts and Users ( ACT! default)"), Browsable(True), Category("Custom")> _
    Public Property ACTTableDisplay() As String
        Get
            Return _ACTTableDisplay
        End Get
        Set(ByVal value As String)
            _ACTTableDisplay = value
        End Set
    End Property

    <TypeConverter(GetType(ACTContactTableFieldList)), Description("The display order of the list"), Browsable(True), DefaultValue("LastName"), Category("Custom")> _
    Public Property ACTTableOrder() As String
        Get
            Return _ACTTableOrder
        End Get
        Set(ByVal value As String)
            _ACTTableOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Names the property that carries the control's value, which is always Text.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property

#End Region

#Region "Properties"

    Public Sub New()
        MyBase.New()

        btn.Text = "..."
        ' The button is square and two pixels shorter than the box. It sits 3 pixels in from the
        ' right edge and one pixel above the top, and MyBase_Resize keeps it at that spot.
        btn.Size = New System.Drawing.Size(Me.Height - 2, Me.Height - 2)
        Me.Controls.Add(btn)
        btn.Location = New System.Drawing.Point(Me.Width - btn.Width - 3, -1)
        btn.Visible = True
        btn.BringToFront()
        btn.Cursor = System.Windows.Forms.Cursors.Hand

        ' The design-mode branch loads the marker bitmaps and switches on user painting. Only the
        ' other branch wires btn_Click, so the picker opens only from the run-time branch.
        If Me.DesignMode Then
            imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly() _
                .GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))

            imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly() _
                .GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))

            ' Fuchsia pixels in the marker bitmaps become transparent so that only the marker
            ' shape shows over the text box.
            Call imgNotEnabled.MakeTransparent(Color.Fuchsia)
            Call imgNotVisible.MakeTransparent(Color.Fuchsia)
            Me.SetStyle(ControlStyles.UserPaint, True)

            AddHandler Me.Paint, AddressOf MyPaint

        Else
            AddHandler btn.Click, AddressOf btn_Click

        End If
        ' Width is set after the button is placed, and the Resize handler then moves the button to
        ' x = 300 minus its width minus 3.
        Me.Width = 300

        ' The control is kept out of the tab order; TabIndex 999 matters only if TabStop is turned
        ' on again.
        Me.TabIndex = 999
        Me.TabStop = False

    End Sub

    ''' <summary>
    ''' Called from the EntityManager setter right after RefreshUI, which already enables the
    ''' control.
    ''' </summary>
    Private Sub SetVisibleControls()

        Me.Enabled = True

    End Sub

#End Region

#Region " Events "
    Public Delegate Sub CustomEventArgs()

    ''' <summary>
    ''' A Shared event: one subscription hears button clicks from every AttachedTo instance, and
    ''' handlers get no sender to tell them apart.
    ''' </summary>
    Public Shared Event ButtonClick As CustomEventArgs

    Public Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim e11 As New Gallanex.Common.Classes.CustomEventArgs

            RaiseEvent ButtonClick()

            If e11.Cancel = False Then
                ' Unlike the ToUpper matching in HostFramework and RefreshUI, this match is
                ' case-sensitive. Only the exact spellings open a picker, and any other ACTTable
                ' makes a click do nothing beyond the form refresh.
                Select Case ACTTable
                    Case "Company"
                        Call AttachCompanies(HostFramework)

                    Case "Contact"
                        Call AttachContacts()

                    Case "Group"
                        Call AttachGroups(HostFramework)

                    Case "Opportunity"
                        Call AttachOpportunity(HostFramework)

                End Select
            End If

            ' When the control sits on the sub-entity edit form, that form is refreshed as well,
            ' so its other controls show the new attachments.
            If TypeOf (Me.FindForm) Is Gallanex.Common.Views.frmSubEntityItemEditGallanex Then _
                DirectCast(Me.FindForm, Gallanex.Common.Views.frmSubEntityItemEditGallanex).RefreshUI()

        Catch ex As Exception

            Call LogError.Write(ex, "txtAttachedTo_ButtonClick")

        End Try
    End Sub
    ''' <summary>
    ''' Opens the contact picker for the current sub-entity. A preference value of exactly "TRUE"
    ''' for ExtendedPickerForm selects the extended form. PreferencesNetwork comes from the
    ''' HostFramework setter; if it is still Nothing, this call throws and the error is logged.
    ''' </summary>
    Private Sub AttachContacts()
        Try

            Dim HostContacts As ContactList = CustomSubEntity.GetContactsfromPicker(Me.HostApplication, Me.HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityContactText, IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), Me.OpenPickerEmpty, Me.OpenPickerCompanyContacts)

            ' A Nothing result from the picker leaves the sub-entity and the text untouched.
            If Not HostContacts Is Nothing Then

                ' A late-bound call through Object, resolved at run time against whatever type
                ' Current holds. EntityChanged then rebuilds Text from the new attachments.
                CType(EntityBindingSource.Current, Object).SetContacts(HostContacts)
                Call EntityChanged(EntityBindingSource, Nothing)

            End If

        Catch ex As Exception

            Call LogError.Write(ex, "txtContact_ButtonClick")

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as AttachContacts, but the opportunity picker receives only the framework, the
    ''' current sub-entity and the opportunity label.
    ''' </summary>
    Private Sub AttachOpportunity(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            Dim HostOppory As Act.Framework.Opportunities.OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityOpportunityText)

            If Not HostOppory Is Nothing Then
                CType(EntityBindingSource.Current, Object).SetOpportunities(HostOppory)
                Call EntityChanged(EntityBindingSource, Nothing)

            End If

        Catch ex As Exception

            Call LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")

        End Try
    End Sub
    ''' <summary>
    ''' Group version of the same flow: pick, store through SetGroups when the result is not
    ''' Nothing, then refresh the text.
    ''' </summary>
    Private Sub AttachGroups(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            Dim HostGrp As GroupList = CustomSubEntity.GetGroupsFromPicker(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityGroupText)

            If Not HostGrp Is Nothing Then
                CType(EntityBindingSource.Current, Object).SetGroups(HostGrp)
                Call EntityChanged(EntityBindingSource, Nothing)

            End If

        Catch ex As Exception

            Call LogError.Write(ex, "txtGroup_ButtonClick")

        End Try
    End Sub

    ''' <summary>
    ''' Company version of the same flow, storing the chosen list through SetCompanies.
    ''' </summary>
    Private Sub AttachCompanies(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            Dim HostComps As CompanyList = CustomSubEntity.GetCompaniesFromPicker(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityCompanyText)

            If Not HostComps Is Nothing Then
                CType(EntityBindingSource.Current, Object).SetCompanies(HostComps)
                Call EntityChanged(EntityBindingSource, Nothing)

            End If

        Catch ex As Exception

            Call LogError.Write(ex, "txtCompany_ButtonClick")

        End Try
    End Sub

    ''' <summary>
    ''' Only the position follows the new width; the button keeps the size set in the constructor.
    ''' For example, a button 18 pixels wide in a box 300 pixels wide lands at x = 279.
    ''' </summary>
    Public Sub MyBase_Resize() Handles MyBase.Resize
        btn.Location = New System.Drawing.Point(Me.Width - btn.Width - 3, -1)
    End Sub
#End Region


#Region " Code container for delegate procedures "


    ''' <summary>
    ''' Reads back ACTTable rather than the value last assigned.
    ''' </summary>
    <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return Me.ACTTable
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    Private _EntityName As String = String.Empty

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Private _EntityDescriptor As CustomEntityDescriptor

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' RefreshUI does nothing while EntityManager is Nothing, so assigning it here triggers
            ' the first real fill of Text.
            _EntityManager = value

            If value Is Nothing = False Then
                RefreshUI(Nothing)
                SetVisibleControls()
            End If
        End Set
    End Property
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value

            ' Removing the handler before adding it keeps a repeated assignment of the same source
            ' from subscribing EntityChanged twice, which would rebuild the text twice per change.
            If Not value Is Nothing Then

                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

            ElseIf Not _EntityBindingSource Is Nothing Then

                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

            End If

        End Set
    End Property
    Private _EntityBindingSource As BindingSource

    <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Requires EntityDescriptor to be set and reads its DisplayName directly.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property
    Private _EntityIcon As Icon

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    Private _EntityBitMap As Bitmap

#End Region

#Region " ACT! "
    ''' <summary>
    ''' Chooses what RefreshUI shows for each attached record. The entity's name field ("Company",
    ''' "Group Name", "Opportunity Name", or "Contact"/"Contacts" for contacts) gives the builder's
    ''' list text; any other field that resolved to a descriptor is joined with ", ".
    ''' </summary>
    <Description("Set the ACT! field to bind to"), Category("ACT!"), Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)

            _ACTField = value

        End Set
    End Property
    Private _ACTField As String = "Contact"

    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges to this feild"), Category("ACT!"), Browsable(True)> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

    <Browsable(False)> _
    Public Property ACTContactFieldDescriptor() As ContactFieldDescriptor
        Get
            Return _ACTContactFieldDescriptor
        End Get
        Set(ByVal value As ContactFieldDescriptor)
            _ACTContactFieldDescriptor = value
        End Set
    End Property
    Private _ACTContactFieldDescriptor As ContactFieldDescriptor

    <Browsable(False)> _
    Public Property ACTCompanyFieldDescriptor() As CompanyFieldDescriptor
        Get
            Return _ACTCompanyFieldDescriptor
        End Get
        Set(ByVal value As CompanyFieldDescriptor)
            _ACTCompanyFieldDescriptor = value
        End Set
    End Property
    Private _ACTCompanyFieldDescriptor As CompanyFieldDescriptor

    <Browsable(False)> _
    Public Property ACTGroupFieldDescriptor() As GroupFieldDescriptor
        Get
            Return _ACTGroupFieldDescriptor
        End Get
        Set(ByVal value As GroupFieldDescriptor)
            _ACTGroupFieldDescriptor = value
        End Set
    End Property
    Private _ACTGroupFieldDescriptor As GroupFieldDescriptor

    <Browsable(False)> _
    Public Property ACTOpportunityFieldDescriptor() As MutableEntityFieldDescriptor
        Get
            Return _ACTOpportunityFieldDescriptor
        End Get
        Set(ByVal value As MutableEntityFieldDescriptor)
            _ACTOpportunityFieldDescriptor = value
        End Set
    End Property
    Private _ACTOpportunityFieldDescriptor As MutableEntityFieldDescriptor

    <Browsable(False)> _
    Public Property ACTFieldType() As FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As FieldDataType)
            _ACTFieldType = value
        End Set
    End Property
    Private _ACTFieldType As FieldDataType = Nothing

    <Description("Is this control bindable to an ACT! field "), Category("ACT!"), Browsable(False)> _
     Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property
    Private _ACTBindable As Boolean = True

    <Description("Can the end-user remove this control from the form."), DefaultValue(True)> _
    <Category("ACT!"), Browsable(False), TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    Private _ACTisRemovable As Boolean = True

    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' Returns the same descriptor as ACTFieldDescriptor, which is the property that stores it.
    ''' </summary>
    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)

        End Set
    End Property

    Public Property ButtonStyle() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Disabling takes the parent's background colour, so a parent control must already
            ' exist. Enabling restores white, and either way the control is repainted.
            If value = False Then

                Me.BackColor = Me.Parent.BackColor

            Else

                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property
    Private _isEnabled As Boolean = True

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
    Private _isVisible As Boolean = True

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
    Private _tooltip As String = ""

#End Region

#Region " ActiveX "

    ''' <summary>
    ''' Created in the HostFramework setter and used by AttachContacts for the ExtendedPickerForm
    ''' preference; it stays Nothing until that setter succeeds.
    ''' </summary>
    Private PreferencesNetwork As Preferences_Impact = Nothing
    ''' <summary>
    ''' The marker images are loaded only in the design-mode branch of the constructor, which is
    ''' also the only place MyPaint is attached.
    ''' </summary>
    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing

    ''' <summary>
    ''' Runs only when the constructor's design-mode branch attached it. While the control is
    ''' disabled, it draws the marker images at the bottom-right of the area being repainted, using
    ''' the clip rectangle's size as the offset.
    ''' </summary>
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


        Catch ex As System.Exception

            Throw ex

        End Try

    End Sub

#End Region

#Region " Functions "
    ''' <summary>
    ''' Rebuilds Text from the records attached to EntityBindingSource.Current, one branch per
    ''' ACTTable. Each branch sorts by the entity's name field in descending order. When ACTField is
    ''' that name field, it uses a CustomSubEntity list-text builder; otherwise it joins each
    ''' record's ACTField value.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)

        Try

            ' Does nothing until EntityManager is assigned, so CurrentItemChanged events that
            ' arrive earlier leave Text as it is.
            If Me.EntityManager Is Nothing Then Exit Sub

            Me.Enabled = True
            ' The text is read-only so that attachments change only through the picker, and each
            ' refresh forces the control back on.
            Me.ReadOnly = True

            ' Errors while building the text, such as a NullReferenceException when there is no
            ' current item, are swallowed here and leave the previous Text. The outer Catch logs
            ' only failures outside this block.
            Try

                Select Case ACTTable.ToUpper
                    Case "Group".ToUpper
                        ' The data-member lookup is tried first, with the "Group Name" display
                        ' name as the fallback, so the sort has a field in either case.
                        Dim GR_Field As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")
                        If GR_Field Is Nothing Then GR_Field = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                        Dim sortcrits(0) As Act.Shared.Collections.SortCriteria
                        sortcrits(0) = New Act.Shared.Collections.SortCriteria(GR_Field, System.ComponentModel.ListSortDirection.Descending)

                        ' The name field goes to the shared list builder, which formats the whole
                        ' list using Multiline, ACTTableDisplay and ACTTableOrder. If the field is
                        ' not the name field and no group descriptor resolved, Text is not
                        ' changed.
                        If ACTField.ToUpper = "Group Name".ToUpper Then
                            Me.Text = Gallanex.Common.Servers.CustomSubEntity.GetGroupListText(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortcrits), Me.Multiline, ACTTableDisplay, ACTTableOrder)

                        ElseIf ACTGroupFieldDescriptor Is Nothing = False Then

                            Dim value As String = String.Empty
                            For Each GR As Act.Framework.Groups.Group In DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortcrits)
                                ' Values "West" and "East" give "West, East". An empty first value
                                ' adds no separator for the next one, so "" then "East" gives
                                ' "East".
                                value &= IIf(value = String.Empty, "", ", ") & ACTGroupFieldDescriptor.GetValue(GR)
                            Next

                            Me.Text = value

                        End If

                    Case "Company".ToUpper
                        ' Same lookup pattern as the group branch: TBL_COMPANY.NAME by data member
                        ' first, then the "Company" display name.
                        Dim comp_Field As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")
                        If comp_Field Is Nothing Then comp_Field = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                        Dim sortcrits(0) As Act.Shared.Collections.SortCriteria
                        sortcrits(0) = New Act.Shared.Collections.SortCriteria(comp_Field, System.ComponentModel.ListSortDirection.Descending)

                        If ACTField.ToUpper = "Company".ToUpper Then
                            Me.Text = Gallanex.Common.Servers.CustomSubEntity.GetCompanyListText(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortcrits), Me.Multiline, ACTTableDisplay, ACTTableOrder)

                        ElseIf ACTCompanyFieldDescriptor Is Nothing = False Then

                            Dim value As String = String.Empty
                            For Each CMP As Act.Framework.Companies.Company In DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortcrits)
                                value &= IIf(value = String.Empty, "", ", ") & ACTCompanyFieldDescriptor.GetValue(CMP)
                            Next

                            Me.Text = value

                        End If

                    Case "Opportunity".ToUpper
                        ' Opportunities are looked up only by display name, with no data-member
                        ' fallback like the group and company branches have.
                        Dim REPField As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME")
                        Dim sortcrits(0) As Act.Shared.Collections.SortCriteria
                        sortcrits(0) = New Act.Shared.Collections.SortCriteria(REPField, System.ComponentModel.ListSortDirection.Descending)

                        If ACTField.ToUpper = "Opportunity Name".ToUpper Then
                            ' GetOpportunities is called late-bound on Current here, while the
                            ' joined branch below casts Current to CustomSubEntityGallanex first.
                            Me.Text = Gallanex.Common.Servers.CustomSubEntity.GetOpportunityListText(HostFramework, EntityBindingSource.Current.GetOpportunities(sortcrits), Me.Multiline, ACTTableDisplay, ACTTableOrder)

                        ElseIf ACTOpportunityFieldDescriptor Is Nothing = False Then

                            Dim value As String = String.Empty
                            For Each REP As Act.Framework.Opportunities.Opportunity In DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(sortcrits)
                                value &= IIf(value = String.Empty, "", ", ") & ACTOpportunityFieldDescriptor.GetValue(REP)
                            Next

                            Me.Text = value

                        End If

                    ' Covers "Contact" and any ACTTable value not matched above, so an
                    ' unrecognised table is shown as contacts.
                    Case Else


                        ' Both the singular and the plural field name use the list builder, but
                        ' only while ShowContactAndCompany is True; otherwise the descriptor
                        ' branch below is taken.
                        If (ACTField.ToUpper = "Contact".ToUpper And ShowContactAndCompany = True) Or (ACTField.ToUpper = "Contacts".ToUpper And ShowContactAndCompany = True) Then
                            Me.Text = Gallanex.Common.Servers.CustomSubEntity.GetContactListText(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing), Me.Multiline, ACTTableDisplay, ACTTableOrder)

                        ElseIf ACTContactFieldDescriptor Is Nothing = False Then

                            ' Contacts are first reordered using the same display and order
                            ' settings, and then each contact's ACTField value is joined with ",
                            ' ".
                            Dim contacts As Act.Framework.Contacts.ContactList = Gallanex.Common.Servers.CustomSubEntity.ContactsListAttachedREOrder(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing), Me.Multiline, ACTTableDisplay, ACTTableOrder)
                            Dim value As String = String.Empty
                            For Each CON As Act.Framework.Contacts.Contact In contacts
                                value &= IIf(value = String.Empty, "", ", ") & ACTContactFieldDescriptor.GetValue(CON)
                            Next

                            Me.Text = value

                        End If

                End Select
            Catch

            End Try

        Catch ex As System.Exception


            Call LogError.Write(ex, "RefreshUI: ACTTable:" & Me.ACTTable)


        End Try

        Exit Sub

    End Sub
    ''' <summary>
    ''' Handles CurrentItemChanged and is also called after each picker; the sender is passed on,
    ''' but RefreshUI does not read it.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call RefreshUI(sender)
    End Sub

#End Region


End Class
End Namespace
