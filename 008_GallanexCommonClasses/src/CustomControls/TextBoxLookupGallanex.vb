' Turns a WinForms text box into a lookup field for Act! records: the text holds a record GUID,
' and a link label laid over the box shows that record's display name while the box is not
' focused. The magnifier button opens a picker for the record type named by ACTTable and writes
' the chosen record's ID back into Text, and each Text change resolves the GUID to a name for the
' link. When the control is used as a bound custom-entity field, setting EntityManager or moving
' the binding source's current item runs RefreshUI, which resolves ACTField to a field descriptor
' once and applies its attributes. HostFramework, and for the picker HostApplication, must be set
' before the lookups run.
Imports System.ComponentModel
Imports System.Drawing.Design

Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker

Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data


Namespace CustomControls


    <ToolboxBitmap(GetType(TextBox))> Public Class TextBoxLookupGallanex
        Inherits System.Windows.Forms.TextBox

#Region "Privates"

        ''' <summary>
        ''' Overlay that shows the resolved record name as a clickable link; it is replaced by a
        ''' fresh instance in the constructor, and that instance is the one wired up.
        ''' </summary>
        Dim lblLinkLabel As New LinkLabel
        ''' <summary>
        ''' Set by the link label's MouseDown so that its GotFocus handler can tell a real link
        ''' click from focus that arrived by tabbing.
        ''' </summary>
        Private bLinkClicked As Boolean
        Friend WithEvents btn As New Button

        ''' <summary>
        ''' Record type used by both the picker and the link lookup; the code matches "Company",
        ''' "Contact", "Group" and "Opportunity" exactly, and any other value does nothing.
        ''' </summary>
        Private _ACTTable As String = "Contact"
        ''' <summary>
        ''' Built in the HostFramework setter from the user's Personal folder, the workgroup path
        ''' and the current database.
        ''' </summary>
        Private PreferencesNetwork As Preferences_Impact = Nothing

        Private _OpenPickerEmpty As Boolean = False
        Private _OpenPickerCompanyContacts As Boolean = False

        ''' <summary>
        ''' Lazily resolved descriptors used only to read a record's display field for the link
        ''' label; each is looked up once and then cached.
        ''' </summary>
        Private _ACTContactFieldDescriptor As ContactFieldDescriptor
        Private _ACTCompanyFieldDescriptor As CompanyFieldDescriptor
        Private _ACTGroupFieldDescriptor As GroupFieldDescriptor
        Private _ACTOpportunityuFieldDescriptor As MutableEntityFieldDescriptor

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As ActFramework
        Private _HostApplication As Act.UI.ActApplication

        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Shared backing field for both ACTFieldDescriptor and FieldDescriptor; once non-Nothing,
        ''' RefreshUI stops resolving.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Database.FieldDataType.String
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private _ShowButton As Boolean = True
        Private _SpellCheckMode As SpellCheckMode = SpellCheckMode.OnDemand

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True

        Private _tooltip As String = String.Empty

#End Region

#Region "ACTFields"

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Empty text reads as 0; otherwise Text is parsed with Convert.ToInt32, so "42" gives 42,
        ''' and a non-numeric text such as a GUID raises FormatException. Setting the value writes
        ''' its decimal string, which also runs OnTextChanged.
        ''' </summary>
        Public Property Value() As Integer
            Get
                If Me.Text <> String.Empty Then Return Convert.ToInt32(Me.Text) Else Return 0
            End Get
            Set(ByVal value As Integer)
                Me.Text = value.ToString
            End Set
        End Property

        Private Property ACTContactFieldDescriptor() As ContactFieldDescriptor
            Get
                If _ACTContactFieldDescriptor Is Nothing Then
                    ' Resolved on first read from the framework by the full-name column, so
                    ' HostFramework must already be set.
                    _ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.FULLNAME", Me.HostFramework)
                End If
                Return _ACTContactFieldDescriptor
            End Get
            Set(ByVal value As ContactFieldDescriptor)
                _ACTContactFieldDescriptor = value
            End Set
        End Property

        Private Property ACTCompanyFieldDescriptor() As CompanyFieldDescriptor
            Get
                If _ACTCompanyFieldDescriptor Is Nothing Then
                    _ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.COMPANY", Me.HostFramework)
                End If
                Return _ACTCompanyFieldDescriptor
            End Get
            Set(ByVal value As CompanyFieldDescriptor)
                _ACTCompanyFieldDescriptor = value
            End Set
        End Property

        Private Property ACTGroupFieldDescriptor() As GroupFieldDescriptor
            Get
                If _ACTGroupFieldDescriptor Is Nothing Then
                    _ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY("TBL_GROUP.NAME", Me.HostFramework)
                End If
                Return _ACTGroupFieldDescriptor
            End Get
            Set(ByVal value As GroupFieldDescriptor)
                _ACTGroupFieldDescriptor = value
            End Set
        End Property

        Private Property ACTOpportunityFieldDescriptor() As MutableEntityFieldDescriptor
            Get
                If _ACTOpportunityuFieldDescriptor Is Nothing Then
                    ' Unlike the other three lookups, this helper takes the framework first and
                    ' the column name second.
                    _ACTOpportunityuFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, "TBL_OPPORTUNITY.NAME")
                End If
                Return _ACTOpportunityuFieldDescriptor
            End Get
            Set(ByVal value As MutableEntityFieldDescriptor)
                _ACTOpportunityuFieldDescriptor = value
            End Set
        End Property

#End Region

#Region "Methods"

        Public Sub New()
            MyBase.New()
            btn.Text = "..."
            btn.Image = DirectCast(Images.GetEmbeddedBitmapTransparent("magnifier.png"), Image)
            ' The button is sized from the box height and placed at its right edge; for example, a
            ' 20-pixel-high, 100-pixel-wide box gets a 22 by 18 button at x = 100 - 22 - 3 = 75.
            btn.Size = New Size(Me.Height + 2, Me.Height - 2)
            Me.Controls.Add(btn)
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
            btn.Visible = True
            ' Brought to the front so the button stays clickable over the text area.
            btn.BringToFront()
            btn.Cursor = Cursors.Hand

            If Me.DesignMode = True Then
            Else
                ' The Click handler is attached only when not in design mode.
                AddHandler btn.Click, AddressOf btn_Click
            End If

            lblLinkLabel = New LinkLabel()
            Me.Controls.Add(lblLinkLabel)
            'Set the control methods
            lblLinkLabel.Size = New Size(Me.Width - 1, Me.Height)
            lblLinkLabel.AutoSize = False
            lblLinkLabel.Left = -1
            lblLinkLabel.Top = 1
            lblLinkLabel.Visible = True

            'Add handlers
            AddHandler lblLinkLabel.LinkClicked, AddressOf lblLinkLabel_LinkClicked
            AddHandler lblLinkLabel.GotFocus, AddressOf lblLinkLabel_GotFocus
            AddHandler lblLinkLabel.MouseDown, AddressOf lblLinkLabel_MouseDown
        End Sub

        Private Sub SetVisibleControls()

        End Sub

        ''' <summary>
        ''' Recomputes the button position and label size with the same formulas as the constructor;
        ''' any layout exception is swallowed.
        ''' </summary>
        Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
            Try
                btn.Location = New Point(Me.Width - btn.Width - 3, -1)
                lblLinkLabel.Size = New Size(Me.Width - 1, Me.Height)
            Catch ex As Exception

            End Try
        End Sub



        ''' <summary>
        ''' Dispatches on ACTTable to the matching picker; an unknown table does nothing, and any
        ''' exception from a picker is logged rather than raised to the form.
        ''' </summary>
        Public Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Try
                Dim cea As New CustomEventArgs
                If cea.Cancel = False Then
                    Select Case Me.ACTTable
                        Case "Company"
                            AttachCompanies()
                        Case "Contact"
                            AttachContacts()
                        Case "Group"
                            AttachGroups()
                        Case "Opportunity"
                            AttachOpportunity()
                        Case Else
                    End Select
                End If

            Catch ex As Exception
                LogError.Write(ex, "txtAttachedTo_ButtonClick")
            End Try
        End Sub

        Private Sub AttachContacts()
            Try
                Dim contList As ContactList = Nothing
                Dim cont As Contact = Nothing
                ' When the box already holds a contact GUID, that contact is passed to the picker
                ' as its starting selection; otherwise the picker gets Nothing.
                If SQL.IsGUID(Me.Text) Then
                    If Not ACTContactFieldDescriptor Is Nothing Then
                        cont = Contacts.GetContactByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                        If Not cont Is Nothing Then contList = Me.HostFramework.Contacts.GetContactAsContactList(cont)
                    End If
                End If

                ' Contacts need no binding source, unlike the other three pickers; a Nothing
                ' result from the picker clears the text.
                cont = Contacts.GetContactfromPicker(Me.HostApplication, Me.HostFramework, contList)
                If Not cont Is Nothing Then
                    Me.Text = cont.ID.ToString
                Else
                    Me.Text = String.Empty
                End If

            Catch ex As Exception
                LogError.Write(ex, "txtContact_ButtonClick")
            End Try
        End Sub

        Private Sub AttachOpportunity()
            Try

                ' The other pickers need the binding source's current item as context, so without
                ' a binding source the click does nothing.
                If EntityBindingSource Is Nothing Then Exit Sub

                ' CType raises InvalidCastException if the current item is not a
                ' CustomSubEntityGallanex; the exception is caught and logged.
                Dim opps As OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(Me.HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex), Me.ACTTable)
                ' A Nothing result leaves Text unchanged, an empty list clears it, and otherwise
                ' only the first record's ID is kept, so picking three opportunities stores the
                ' first one.
                If Not opps Is Nothing Then
                    If opps.Count = 0 Then
                        Me.Text = String.Empty
                    Else
                        Me.Text = opps(0).ID.ToString
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")
            End Try
        End Sub

        Private Sub AttachGroups()
            Try

                If EntityBindingSource Is Nothing Then Exit Sub

                ' Same rules as AttachOpportunity: a Nothing result keeps the text, an empty list
                ' clears it, and otherwise the first group's ID is written.
                Dim groups As GroupList = CustomSubEntity.GetGroupsFromPicker(Me.HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex), Me.ACTTable)
                If Not groups Is Nothing Then
                    If groups.Count = 0 Then
                        Me.Text = String.Empty
                    Else
                        Me.Text = groups(0).ID.ToString

                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick")
            End Try
        End Sub

        Private Sub AttachCompanies()
            Try

                If EntityBindingSource Is Nothing Then Exit Sub

                ' Same rules as the other pickers; only comps(0) is stored when several companies
                ' are chosen.
                Dim comps As CompanyList = CustomSubEntity.GetCompaniesFromPicker(Me.HostFramework, CType(EntityBindingSource.Current, CustomSubEntityGallanex), Me.ACTTable)
                If Not comps Is Nothing Then
                    If comps.Count = 0 Then
                        Me.Text = String.Empty
                    Else
                        Me.Text = comps(0).ID.ToString
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "txtCompany_ButtonClick")
            End Try
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Drives both which picker btn_Click opens and how OnTextChanged turns the GUID into a
        ''' name; the comparison is exact and case-sensitive.
        ''' </summary>
        <Category("Custom"), Description("Which table to pick from."), Browsable(True), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property ACTTable() As String
            Get
                Return Me._ACTTable
            End Get
            Set(ByVal value As String)
                Me._ACTTable = value
            End Set
        End Property

        <DefaultValue(False), Description("Open the picker form with no contacts selected."), Browsable(True)> _
        Public Property OpenPickerEmpty() As Boolean
            Get
                Return Me._OpenPickerEmpty
            End Get
            Set(ByVal value As Boolean)
                Me._OpenPickerEmpty = value
            End Set
        End Property

        <DefaultValue(False), Description("Open the picker form displaying only contacts attached to the current companies attached."), Browsable(True), Category("Custom")> _
        Public Property OpenPickerCompanyContacts() As Boolean
            Get
                Return Me._OpenPickerCompanyContacts
            End Get
            Set(ByVal value As Boolean)
                Me._OpenPickerCompanyContacts = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return Me._HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                Me._HostApplication = value

            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                Me._HostFramework = value
                ' Setting the framework to Nothing detaches the current-item handler; setting a
                ' real framework builds the preferences object from it, so its
                ' SupplementalFileManager and CurrentDatabase must be available at that point.
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf value IsNot Nothing Then
                    PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                End If
            End Set
        End Property

        <TypeConverter(GetType(ACTTableTypeConverterWithEntity)), Browsable(True), Category("Custom")> _
        Public Property EntityName() As String
            Get
                Return Me._EntityName
            End Get
            Set(ByVal value As String)
                Me._EntityName = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return Me._EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                Me._EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                Me._EntityManager = value
                ' Assigning a manager immediately runs RefreshUI, which reads ACTField,
                ' EntityDescriptor and HostFramework, so those should be set first.
                If Not value Is Nothing Then Me.RefreshUI(Nothing)
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return Me._EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Unhooks from the old source before the swap so a replaced binding source no
                ' longer refreshes this control.
                If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Me._EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding keeps exactly one subscription even when the same
                    ' source is assigned twice.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                Me._EntityList = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads straight through EntityDescriptor, which must be set before this is used.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(ByVal value As Icon)
                Me._EntityIcon = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                Me._EntityBitMap = value
            End Set
        End Property

        <Browsable(True), Category("ACT!"), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property

        <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal value As String)
                Me._ACTSecurity = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return Me._ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                Me._ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As Database.FieldDataType
            Get
                Return Me._ACTFieldType
            End Get
            Set(ByVal value As Database.FieldDataType)
                Me._ACTFieldType = value
            End Set
        End Property

        <Browsable(True), DefaultValue(SpellCheckMode.OnDemand), Category("Custom")> _
        Public Property SpellCheckMode() As SpellCheckMode
            Get
                Return Me._SpellCheckMode
            End Get
            Set(ByVal Value As SpellCheckMode)
                Me._SpellCheckMode = Value
            End Set
        End Property

        <Browsable(False), Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return Me._ACTBindable
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property

        <Category("ACT!"), Browsable(False), DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                ' The Boolean is exposed as text for the designer converter: True reads as "True",
                ' and setting "False" stores False, while a string that CBool cannot read raises
                ' InvalidCastException.
                Return CStr(Me._ACTisRemovable)
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = CBool(value)
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Reads the same backing field as ACTFieldDescriptor; assigning to this property
                ' leaves that field as it is.
                Return Me._ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        <Category("Custom"), DefaultValue(True), Browsable(True), Description("Show the picklist button on the text box.")> _
        Public Property ShowButton() As Boolean
            Get
                Return Me._ShowButton
            End Get
            Set(ByVal value As Boolean)
                Me._ShowButton = value
                ' Takes effect immediately by showing or hiding the lookup button.
                btn.Visible = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value

                If value = False Then
                    ' Only the colour changes, not Enabled; a disabled look borrows the parent's
                    ' background, so Parent must be set, and enabling restores white.
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If

                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Stores the flag and repaints; it does not change the Visible property.
                Me._isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Category("Custom"), Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region "Events"


        Private Sub Me_Changed() Handles Me.TextChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

#Region "Functions"

        Private Sub RefreshUI(ByVal sender As Object)

            Try
                ' Once a descriptor exists, every later call, including those from
                ' CurrentItemChanged, returns without work, so the field is resolved only once.
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    'do nothing
                Else

                    If Me.EntityManager Is Nothing Then
                        ' With no manager and no field name, the control is a plain lookup box and
                        ' needs no descriptor; a field name without a manager raises an error,
                        ' which the Catch below logs with the field name.
                        If Me.ACTField = String.Empty Then
                            'Exit if the ACT Field and Entity Manager is nothing, we only have an Entity - Entity text box (not in design view)
                        Else
                            Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                        End If
                    Else
                        ' ACTField is treated as a field alias within the entity manager.
                        Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                        If Not Me.ACTFieldDescriptor Is Nothing Then
                            ' On success, the field's attributes are applied to this control
                            ' through the shared helper.
                            Gallanex.Common.Classes.SetAttributes.bp(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                            Me.SetVisibleControls()
                        Else
                            ' Fields that do not resolve hide and disable the control, except
                            ' names starting with "ACTIVITY " or "TBL_ACTIVITY ", which stay as
                            ' they are.
                            If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                                Me.Enabled = False
                                Me.Visible = False
                            End If
                        End If

                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
            End Try

        End Sub

        ''' <summary>
        ''' Bound to the binding source's CurrentItemChanged, so moving to another record retries
        ''' descriptor resolution until it succeeds.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        Private Sub FillLinkData(ByVal Linktext As String)
            lblLinkLabel.Text = Linktext
            lblLinkLabel.Links.Clear()
            ' One link spans the whole label text and carries that text as its link data; empty
            ' text yields a zero-length link.
            lblLinkLabel.Links.Add(0, lblLinkLabel.Text.Length, Linktext)
        End Sub

        ''' <summary>
        ''' Always resolves Text as a contact GUID, whatever ACTTable is. Non-GUID text throws
        ''' inside New Guid and is logged, so the click does nothing.
        ''' </summary>
        Private Sub UseHyperlink()
            Try
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim cont As Contact = Contacts.GetContactByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                If Not cont Is Nothing Then
                    ' The contact is made current in the application before it is shown.
                    Me.HostApplication.ApplicationState.CurrentContact = cont
                    ACTAPPFunctions.ShowContact(Me.HostApplication, cont)
                End If
            Catch ex As Exception
                LogError.Write(ex, "UseHyperlink")
            End Try
        End Sub

        ''' <summary>
        ''' Any click on the link opens the contact, whatever ACTTable says.
        ''' </summary>
        Private Sub lblLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
            UseHyperlink()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
        End Sub

        Private Sub lblLinkLabel_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
            'If clicked link flag isn't set, the textbox has been focused
            'so give the focus back to the textbox
            If bLinkClicked = False Then
                Me.Focus()
            End If
            bLinkClicked = False  'reset link flag
        End Sub

        ''' <summary>
        ''' MouseDown fires before the label receives focus, so the flag is already set when
        ''' lblLinkLabel_GotFocus checks it.
        ''' </summary>
        Private Sub lblLinkLabel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            'The link has been clicked, so set the flag
            bLinkClicked = True

        End Sub

        ''' <summary>
        ''' Edit mode hides the label to expose the raw text for typing; leaving edit mode lays the
        ''' name link back over it.
        ''' </summary>
        Protected Sub SwitchToEditMode(ByVal _bEditMode As Boolean)
            lblLinkLabel.Visible = Not (_bEditMode)
        End Sub

        ''' <summary>
        ''' Focusing the box switches to editing, and losing focus switches back to the link view.
        ''' </summary>
        Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
            MyBase.OnGotFocus(e)
            SwitchToEditMode(True)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
            MyBase.OnLostFocus(e)
            SwitchToEditMode(False)
        End Sub

        ''' <summary>
        ''' Rebuilds the link on every text change: a GUID is looked up as the record type in
        ''' ACTTable and its display field becomes the link text. For example, a contact GUID with
        ''' ACTTable "Contact" shows that contact's full name. A non-GUID text, an unknown table or
        ''' a missing record gives an empty link.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
            MyBase.OnTextChanged(e)
            Dim linkName As String = String.Empty
            If SQL.IsGUID(Me.Text) = True Then
                Select Case Me.ACTTable
                    Case "Company"
                        ' Each branch needs its cached descriptor before the record lookup; if the
                        ' descriptor cannot be resolved, linkName stays empty.
                        If Not Me.ACTCompanyFieldDescriptor Is Nothing Then
                            Dim comp As Company = Companies.GetCompanyByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If Not comp Is Nothing Then
                                linkName = CStr(Me.ACTCompanyFieldDescriptor.GetValue(comp))
                            Else
                                linkName = String.Empty
                            End If
                        End If
                    Case "Contact"
                        If Not Me.ACTContactFieldDescriptor Is Nothing Then
                            Dim cont As Contact = Contacts.GetContactByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If Not cont Is Nothing Then
                                linkName = CStr(Me.ACTContactFieldDescriptor.GetValue(cont))
                            Else
                                linkName = String.Empty
                            End If
                        End If
                    Case "Group"
                        If Not Me.ACTGroupFieldDescriptor Is Nothing Then
                            Dim grp As Group = Groups.GetGroupByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If Not grp Is Nothing Then
                                linkName = CStr(Me.ACTGroupFieldDescriptor.GetValue(grp))
                            Else
                                linkName = String.Empty
                            End If
                        End If
                    Case "Opportunity"
                        If Not Me.ACTOpportunityFieldDescriptor Is Nothing Then
                            Dim opp As Opportunity = Opportunities.GetOpportunityByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If Not opp Is Nothing Then
                                linkName = CStr(Me.ACTOpportunityFieldDescriptor.GetValue(opp))
                            Else
                                linkName = String.Empty
                            End If
                        End If
                    Case Else
                End Select
                ' Runs for every table value, so an unmatched table clears the label just as a
                ' non-GUID text does.
                FillLinkData(linkName)
            Else
                FillLinkData(String.Empty)
            End If

        End Sub

#End Region

    End Class

End Namespace
