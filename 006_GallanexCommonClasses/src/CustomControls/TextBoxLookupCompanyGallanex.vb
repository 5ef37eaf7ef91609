' Provides a text box that keeps the GUID of an ACT! contact, company, group or opportunity in its
' Text and shows that record's name over it through a LinkLabel. A button drawn inside the box
' opens a picker chosen by ACTTable, and the picked record's ID replaces Text; the four small
' subclasses only preset ACTTable. Each Text change looks the GUID up through HostFramework and a
' lazily cached field descriptor, then rewrites the link label. The label hides while the box has
' focus so the raw value can be edited. HostFramework must be set before lookups or pickers run,
' and company, group and opportunity picks also need EntityBindingSource, whose current item is
' handed to the picker. Setting EntityManager or moving the binding source's current item resolves
' ACTFieldDescriptor from ACTField and applies its attributes.
Imports DevExpress.XtraEditors.Repository
Imports Gallanex.Common.Utilities
Imports Act.Framework.Contacts
Imports Gallanex.Common.Data

Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxLookupContactGallanex
        Inherits TextBoxLookupGallanex

#Region "Constructor"
        Public Sub New()
            ' Runs after the base constructor and repeats its "Contact" default, so this subclass
            ' behaves exactly like the base class.
            ACTTable = "Contact"
        End Sub

#End Region 'Constructor

    End Class

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxLookupCompanyGallanex
        Inherits TextBoxLookupGallanex

#Region "Constructor"
        Public Sub New()
            ' Runs after the base constructor and replaces its "Contact" default, so button clicks
            ' go to AttachCompanies and text changes resolve the company descriptor's value.
            ACTTable = "Company"
        End Sub

#End Region 'Constructor

    End Class

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxLookupGroupGallanex
        Inherits TextBoxLookupGallanex

#Region "Constructor"
        Public Sub New()
            ' Routes picks to AttachGroups and display to the group-name descriptor; like the
            ' company picker, this needs EntityBindingSource to be set.
            ACTTable = "Group"
        End Sub

#End Region 'Constructor

    End Class

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxLookupOpportunityGallanex
        Inherits TextBoxLookupGallanex

#Region "Constructor"
        Public Sub New()
            ' Routes picks to AttachOpportunity and display to the opportunity-name descriptor;
            ' this also needs EntityBindingSource.
            ACTTable = "Opportunity"
        End Sub

#End Region 'Constructor

    End Class

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxLookupGallanex
        Inherits System.Windows.Forms.TextBox
#Region "Constructor"

        ''' <summary>
        ''' Overlay that shows the record's display value as a link. The constructor replaces it
        ''' with a new instance before adding it to Controls.
        ''' </summary>
        Private lblLinkLabel As New LinkLabel()
        ''' <summary>
        ''' Set by a mouse press on the label and consumed by lblLinkLabel_GotFocus, which uses it
        ''' to tell a click from focus arriving by other means.
        ''' </summary>
        Private bLinkClicked As Boolean
        Friend WithEvents btn As New Gallanex.Common.UI.ImpactControls.iButton
        Public Sub New()
            MyBase.New()

            btn.Text = "..."
            btn.Image = Images.GetEmbeddedBitmapTransparent("magnifier.png")
            ' Button size follows the height at construction. For a Height of 20 it is 22 wide and
            ' 18 tall. Me_Resize later moves the button but never resizes it.
            btn.Size = New System.Drawing.Size(Me.Height + 2, Me.Height - 2)
            Me.Controls.Add(btn)
            ' Right-aligned with a 3-pixel margin: with Width 100 and a 22-wide button, X = 100 -
            ' 22 - 3 = 75. Y of -1 lifts it one pixel over the top edge.
            btn.Location = New System.Drawing.Point(Me.Width - btn.Width - 3, -1)
            btn.Visible = True
            btn.BringToFront()
            btn.Cursor = Cursors.Hand
            If Me.DesignMode Then

            Else
                AddHandler btn.Click, AddressOf btn_Click
            End If
            ' Added after the button, so it lies below the button in the child z-order and the
            ' button stays clickable on top of the overlay.
            lblLinkLabel = New LinkLabel()
            Me.Controls.Add(lblLinkLabel)
            ' One pixel narrower than the box and as tall as it, then shifted one pixel left and
            ' one pixel down.
            lblLinkLabel.Size = New Size(Me.Width - 1, Me.Height)
            lblLinkLabel.AutoSize = False
            lblLinkLabel.Left = -1
            lblLinkLabel.Top = 1
            lblLinkLabel.Visible = True
            ' The three handlers cooperate: MouseDown marks a deliberate press, GotFocus uses that
            ' mark to decide where focus goes, and LinkClicked opens the contact.
            AddHandler lblLinkLabel.LinkClicked, AddressOf lblLinkLabel_LinkClicked
            AddHandler lblLinkLabel.GotFocus, AddressOf lblLinkLabel_GotFocus
            AddHandler lblLinkLabel.MouseDown, AddressOf lblLinkLabel_MouseDown
        End Sub
        Private Sub SetVisibleControls()

        End Sub


        ''' <summary>
        ''' Keeps the button pinned to the right edge and the overlay sized to the box. Any
        ''' exception here is swallowed, so a resize does not propagate errors.
        ''' </summary>
        Private Sub Me_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
            Try
                btn.Location = New System.Drawing.Point(Me.Width - btn.Width - 3, -1)

                lblLinkLabel.Size = New Size(Me.Width - 1, Me.Height)
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Public, so it can also be called directly. It dispatches on ACTTable: a value outside
        ''' the four known names does nothing, and any exception is logged instead of propagating.
        ''' </summary>
        Public Sub btn_Click(sender As Object, e As EventArgs)
            Try
                Dim eventArgs As New CustomEventArgs()
                If eventArgs.Cancel Then Return
                Select Case Me.ACTTable
                    Case "Company"
                        AttachCompanies()
                    Case "Contact"
                        AttachContacts()
                    Case "Group"
                        AttachGroups()
                    Case "Opportunity"
                        AttachOpportunity()
                End Select
            Catch ex As Exception
                LogError.Write(ex, "txtAttachedTo_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' Opens the contact picker and writes the picked contact's ID into Text; no pick clears
        ''' Text. Unlike the other Attach methods, it does not need EntityBindingSource.
        ''' </summary>
        Private Sub AttachContacts()
            Try
                Dim GivenContacts As ContactList = Nothing
                Dim contact As Contact = Nothing
                ' Preselection happens only when the text parses as a GUID, the full-name
                ' descriptor resolves and the contact exists. Otherwise GivenContacts stays
                ' Nothing and the picker opens with nothing preselected.
                If SQL.IsGUID(Me.Text) Then
                    If Me.ACTContactFieldDescriptor IsNot Nothing Then
                        contact = Contacts.GetContactByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                        If contact IsNot Nothing Then
                            GivenContacts = Me.HostFramework.Contacts.GetContactAsContactList(contact)
                        End If
                    End If
                End If

                contact = Contacts.GetContactfromPicker(Me.HostApplication, Me.HostFramework, GivenContacts)
                If contact IsNot Nothing Then
                    ' Writing Text raises OnTextChanged, which resolves the new GUID to the
                    ' full-name value shown in the overlay.
                    Me.Text = contact.ID.ToString
                Else
                    Me.Text = String.Empty
                End If
            Catch ex As Exception
                LogError.Write(ex, "txtContact_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' Needs a binding source, because the picker receives its current item along with
        ''' ACTTable. A Nothing list leaves Text untouched, an empty list clears it, and with
        ''' several items only the first ID is kept.
        ''' </summary>
        Private Sub AttachOpportunity()
            If Me.EntityBindingSource Is Nothing Then Exit Sub
            Try
                Dim OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(Me.HostFramework, Me.EntityBindingSource.Current, Me.ACTTable)
                If OpportunityList IsNot Nothing Then
                    If OpportunityList.Count = 0 Then
                        Me.Text = String.Empty
                    Else
                        Me.Text = OpportunityList.Item(0).ID.ToString
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")
            End Try
        End Sub
        ''' <summary>
        ''' Follows the same rules as AttachOpportunity, using the group picker.
        ''' </summary>
        Private Sub AttachGroups()
            If Me.EntityBindingSource Is Nothing Then Exit Sub
            Try
                Dim GroupList = CustomSubEntity.GetGroupsFromPicker(Me.HostFramework, Me.EntityBindingSource.Current, Me.ACTTable)
                If GroupList IsNot Nothing Then
                    If GroupList.Count = 0 Then
                        Me.Text = String.Empty
                    Else
                        Me.Text = GroupList.Item(0).ID.ToString
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "txtGroup_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' Follows the same rules as AttachOpportunity, using the company picker.
        ''' </summary>
        Private Sub AttachCompanies()
            If Me.EntityBindingSource Is Nothing Then Exit Sub
            Try
                Dim ComapnyList = CustomSubEntity.GetCompaniesFromPicker(Me.HostFramework, Me.EntityBindingSource.Current, Me.ACTTable)
                If ComapnyList IsNot Nothing Then
                    If ComapnyList.Count = 0 Then
                        Me.Text = String.Empty
                    Else
                        Me.Text = ComapnyList.Item(0).ID.ToString
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "txtCompany_ButtonClick")
            End Try
        End Sub

#End Region 'Constructor


#Region "Properties"

        ''' <summary>
        ''' Always returns "Text", the property where this control keeps the record GUID that the
        ''' pickers write and OnTextChanged reads.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Empty text reads as 0. Any other text goes through Convert.ToInt32, so non-numeric text
        ''' throws FormatException. Setting the property writes the number's string form into Text.
        ''' </summary>
        Public Property Value As Integer
            Get
                If Me.Text <> String.Empty Then
                    Return Convert.ToInt32(Me.Text)
                Else
                    Return 0
                End If
            End Get
            Set(value As Integer)
                Me.Text = value.ToString
            End Set
        End Property

        <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom"), _
        System.ComponentModel.Description("Which table to pick from."), _
        System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property ACTTable As String = "Contact"
        <System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("Open the picker form with no contacts selected.")> _
        Public Property OpenPickerEmpty As Boolean = False


        Private PreferencesNetwork As Preferences_Impact = Nothing
        <System.ComponentModel.Category("Custom"), System.ComponentModel.DefaultValue(False), System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("Open the picker form displaying only contacts attached to the current companies attached.")> _
        Public Property OpenPickerCompanyContacts As Boolean = False
#Region "ActContactField"
        ''' <summary>
        ''' Each of the four descriptor properties below is resolved from HostFramework on first
        ''' read and then cached. A failed lookup leaves the field Nothing, so the next read tries
        ''' again. Once cached, a later change of HostFramework does not refresh it.
        ''' </summary>
        Private _ACTContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Private Property ACTContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            Get
                If _ACTContactFieldDescriptor Is Nothing Then
                    _ACTContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.FULLNAME", Me.HostFramework)
                End If
                Return _ACTContactFieldDescriptor
            End Get
            Set(value As Act.Framework.Contacts.ContactFieldDescriptor)
                _ACTContactFieldDescriptor = value
            End Set
        End Property
        Private _ACTCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
        Private Property ACTCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
            Get
                If _ACTCompanyFieldDescriptor Is Nothing Then
                    _ACTCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.COMPANY", Me.HostFramework)
                End If
                Return _ACTCompanyFieldDescriptor
            End Get
            Set(value As Act.Framework.Companies.CompanyFieldDescriptor)
                _ACTCompanyFieldDescriptor = value
            End Set
        End Property
        Private _ACTGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
        Private Property ACTGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
            Get
                If _ACTGroupFieldDescriptor Is Nothing Then
                    _ACTGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY("TBL_GROUP.NAME", Me.HostFramework)
                End If
                Return _ACTGroupFieldDescriptor
            End Get
            Set(value As Act.Framework.Groups.GroupFieldDescriptor)
                _ACTGroupFieldDescriptor = value
            End Set
        End Property
        Private _ACTOpportunityuFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Private Property ACTOpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
            Get
                If _ACTOpportunityuFieldDescriptor Is Nothing Then

                    _ACTOpportunityuFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, "TBL_OPPORTUNITY.NAME")
                End If
                Return _ACTOpportunityuFieldDescriptor
            End Get
            Set(value As Act.Framework.MutableEntities.MutableEntityFieldDescriptor)
                _ACTOpportunityuFieldDescriptor = value
            End Set
        End Property

#End Region
#Region "HostApplication"
        Private _HostApplication As Act.UI.ActApplication
        <System.ComponentModel.Browsable(False)> _
        Public Property HostApplication As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(value As Act.UI.ActApplication)
                _HostApplication = value
            End Set
        End Property

#End Region
#Region "HostFramework"
        ''' <summary>
        ''' Every record lookup and picker call receives this framework, so it has to be assigned
        ''' before the box is clicked or its text changes.
        ''' </summary>
        Private _HostFramework As Act.Framework.ActFramework
        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As Act.Framework.ActFramework)
                _HostFramework = value

                ' Clearing the framework while a binding source is attached detaches
                ' EntityChanged, so item changes stop driving RefreshUI. The binding source itself
                ' stays assigned.
                If value Is Nothing And Me._EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf value IsNot Nothing Then
                    ' A fresh preferences object is built for each non-Nothing framework from the
                    ' preference folder, the workgroup path and the current database.
                    Me.PreferencesNetwork = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase)
                End If
            End Set
        End Property
#End Region
#Region "EntityDetails"
        Private _EntityName As String = String.Empty

        <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom"), System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(value As String)
                _EntityName = value
            End Set
        End Property
        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor

        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Assigning a manager triggers an immediate RefreshUI. Assigning Nothing leaves
                ' any resolved descriptor in place.
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If

            End Set
        End Property
        Private _EntityBindingSource As BindingSource

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource

            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' Detaches from the previous source first, so a replaced source no longer drives
                ' RefreshUI.
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    ' Removing before adding keeps a single subscription even when the same source
                    ' is assigned twice. RemoveHandler does nothing when the handler is not
                    ' attached.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If

            End Set
        End Property
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException while EntityDescriptor is Nothing.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap

#End Region
#Region "Framework objects"
        Private _ACTField As String = String.Empty
        <System.ComponentModel.Category("ACT!"), System.ComponentModel.Browsable(True), _
        System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList)), _
        System.ComponentModel.Description("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value

            End Set
        End Property
        <System.ComponentModel.Category("ACT!"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String = String.Empty

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)

        <System.ComponentModel.Category("Custom"), System.ComponentModel.DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), System.ComponentModel.Browsable(True)> _
        Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType

        <System.ComponentModel.Browsable(False), _
        System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable As Boolean = True

        Private _ACTisRemovable As Boolean = True


#End Region
#End Region

#Region "Properties"

        <System.ComponentModel.Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Reads the backing field of the auto-implemented ACTFieldDescriptor, so it
                ' mirrors that property. Values assigned through this setter are discarded.
                Return Me._ACTFieldDescriptor
            End Get

            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

            End Set
        End Property

        Private _ShowButton As Boolean = True

        <System.ComponentModel.Category("Custom"), System.ComponentModel.DefaultValue(True), System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("Show the picklist button on the text box.")> _
        Public Property ShowButton() As Boolean
            Get
                Return _ShowButton
            End Get
            Set(ByVal value As Boolean)
                _ShowButton = value
                ' Hides or shows the picker button immediately; the text box stays editable either
                ' way.
                btn.Visible = value
            End Set
        End Property
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        <System.ComponentModel.Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(value As Boolean)
                Me._isEnabled = value
                ' Setting this to False takes the parent's back colour, or the inherited default
                ' when there is no Parent yet. Setting it to True always gives white.
                If value = False Then
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = System.Drawing.Color.White
                End If

                Me.Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(value As Boolean)
                ' Only stores the flag and repaints; the control's own Visible property is not
                ' changed here.
                Me._isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property
#End Region

#Region "Event Handlers"

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try


        End Sub


#End Region

#Region "SubRoutines"
        ''' <summary>
        ''' Resolves ACTFieldDescriptor from the ACTField alias through EntityManager and applies
        ''' its attributes. After a descriptor is found, the early exit makes later EntityChanged
        ''' calls return at once. With no manager, an empty ACTField is a silent no-op, while a
        ''' non-empty one raises an exception that the catch below logs.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                '' Do not refresh if the ACTFieldDescriptor property has been pre set in design time
                If ACTFieldDescriptor IsNot Nothing Then Exit Sub

                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                Else
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)


                    'Set the attribites
                    If ACTFieldDescriptor IsNot Nothing Then
                        SetAttributes.ei(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                        SetVisibleControls()
                    Else
                        ' A missing descriptor disables and hides the control, except for fields
                        ' prefixed "ACTIVITY " or "TBL_ACTIVITY ". For example, an ACTField of
                        ' "ACTIVITY X" leaves the box as it was.
                        If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then

                            Me.Enabled = False
                            Me.Visible = False
                        End If

                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Handles the binding source's CurrentItemChanged and passes the source on as sender,
        ''' which RefreshUI ignores.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub


#End Region


        ''' <summary>
        ''' Makes the entire label text one link that carries the text as its LinkData; empty text
        ''' gives a zero-length link.
        ''' </summary>
        Private Sub FillLinkData(Linktext As String)
            lblLinkLabel.Text = Linktext
            lblLinkLabel.Links.Clear()
            lblLinkLabel.Links.Add(0, lblLinkLabel.Text.Length, Linktext)
        End Sub
        ''' <summary>
        ''' Sets the contact as the application's current contact before showing it. Any failure,
        ''' including text that is not a GUID, is logged, and the wait cursor reverts on the next
        ''' cursor update.
        ''' </summary>
        Private Sub UseHyperlink()
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim contact As Contact = Contacts.GetContactByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                If contact IsNot Nothing Then
                    Me.HostApplication.ApplicationState.CurrentContact = contact
                    ACTAPPFunctions.ShowContact(Me.HostApplication, contact)
                End If

            Catch ex As Exception
                LogError.Write(ex, "UseHyperlink")
            End Try
        End Sub
        Private Sub lblLinkLabel_LinkClicked(ByVal sender As Object, _
            ByVal e As LinkLabelLinkClickedEventArgs)
            UseHyperlink()
        End Sub
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
        End Sub
        ''' <summary>
        ''' A click on the label first sets bLinkClicked in MouseDown, so focus stays on the label
        ''' and the link can be followed. Focus arriving any other way, such as by tabbing, goes
        ''' back to the text box. Both branches clear the flag, so each press counts once.
        ''' </summary>
        Private Sub lblLinkLabel_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
            If Not bLinkClicked Then
                Me.Focus()
                bLinkClicked = False
            Else
                bLinkClicked = False
            End If
        End Sub
        Private Sub lblLinkLabel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            bLinkClicked = True
        End Sub
        ''' <summary>
        ''' Edit mode hides the overlay so the raw GUID text can be typed. Otherwise the overlay
        ''' covers that text with the display value.
        ''' </summary>
        Protected Sub SwitchToEditMode(ByVal _bEditMode As Boolean)
            lblLinkLabel.Visible = Not _bEditMode
        End Sub
        ''' <summary>
        ''' Gaining focus shows the editable text and losing it restores the link overlay, so the
        ''' label is visible only while the box is unfocused.
        ''' </summary>
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            SwitchToEditMode(True)
        End Sub
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            SwitchToEditMode(False)
        End Sub
        ''' <summary>
        ''' Base handling runs first, so TextChanged subscribers see the new text before the overlay
        ''' is rebuilt. For example, with ACTTable "Company" and the GUID of an existing company,
        ''' the link shows that company's TBL_COMPANY.COMPANY value. Non-GUID text, an unknown
        ''' table, an unresolved descriptor or a record that is not found all leave an empty link.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Dim details As String = String.Empty
            If SQL.IsGUID(Me.Text) Then

                Select Case ACTTable
                    Case "Company"
                        If Me.ACTCompanyFieldDescriptor IsNot Nothing Then
                            Dim company As Act.Framework.Companies.Company = Companies.GetCompanyByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If company IsNot Nothing Then
                                details = CStr(Me.ACTCompanyFieldDescriptor.GetValue(company))
                            Else
                                details = String.Empty
                            End If
                        End If
                    Case "Contact"
                        If Me.ACTContactFieldDescriptor IsNot Nothing Then
                            Dim Contact As Act.Framework.Contacts.Contact = Contacts.GetContactByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If Contact IsNot Nothing Then
                                details = CStr(Me.ACTContactFieldDescriptor.GetValue(Contact))
                            Else
                                details = String.Empty
                            End If
                        End If
                    Case "Group"
                        If Me.ACTGroupFieldDescriptor IsNot Nothing Then
                            Dim group As Act.Framework.Groups.Group = Groups.GetGroupByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If group IsNot Nothing Then
                                details = CStr(Me.ACTGroupFieldDescriptor.GetValue(group))
                            Else
                                details = String.Empty
                            End If
                        End If
                    Case "Opportunity"
                        If Me.ACTOpportunityFieldDescriptor IsNot Nothing Then
                            Dim Opportunity As Act.Framework.Opportunities.Opportunity = Opportunities.GetOpportunityByGuid(Me.HostFramework, New Guid(Me.Text.ToString))
                            If Opportunity IsNot Nothing Then
                                details = Me.ACTOpportunityFieldDescriptor.GetValue(Opportunity)
                            Else
                                details = String.Empty
                            End If
                        End If

                End Select
                FillLinkData(details)
            Else
                FillLinkData(String.Empty)
            End If
        End Sub

    End Class
End Namespace
