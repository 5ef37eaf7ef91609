' A web text box shows, read-only, the records attached to the current item of a bound
' BindingSource, and has a "..." child button for choosing new ones. A button click raises
' ButtonClick, then uses ACTTable to pick a contact, group, company or opportunity picker through
' CustomSubEntity. A non-null result is written back onto the current item, and EntityChanged
' runs. EntityChanged calls RefreshUI, which rebuilds Text from the item's attached list,
' formatted with ACTTableDisplay and sorted by ACTTableOrder. HostFramework, HostApplication and
' EntityBindingSource are shared by every path and must be set before a click or refresh does
' anything useful. Most failures are caught and written to LogError rather than thrown.
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports System.Web.UI.WebControls
Imports System.Web.UI
Namespace CustomControlsWeb
<Localizable(True), _
   Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
   ToolboxBitmap(GetType(System.Windows.Forms.TextBox)), _
   Description("ACT! Table "), _
   System.ComponentModel.Browsable(True), _
   System.ComponentModel.Category("ACT!")> _
Public Class AttachedTo
    Inherits System.Web.UI.WebControls.TextBox

#Region "Properties"
    ''' <summary>
    ''' These captions are passed to the matching picker call in the Attach methods: the contact
    ''' text to AttachContacts, the group text to AttachGroups, and so on.
    ''' </summary>
    Dim _ACTEntityContactText As String = "Contacts"
    Dim _ACTEntityGroupText As String = "Groups"
    Dim _ACTEntityCompanyText As String = "Companies"
    Dim _ACTEntityOpportunityText As String = "Opportunities"
    Dim _ACTVerifyContactWhenAdding As Boolean = True

    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            ' Clearing the framework detaches this control from the binding source, so later
            ' current-item changes stop calling RefreshUI, which needs HostFramework to build the
            ' text.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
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

    ''' <summary>
    ''' Matched exactly and case-sensitively against "Company", "Contact", "Group" and "Opportunity"
    ''' in btn_Click and RefreshUI. With any other value a click attaches nothing, while RefreshUI
    ''' still falls through to the contact text.
    ''' </summary>
    Dim _ACTTable As String = "Contact"
    <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverter))> _
    Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property
    ''' <summary>
    ''' Passed unchanged as the display argument to each CustomSubEntity list-text helper in
    ''' RefreshUI.
    ''' </summary>
    Dim _ACTTableDisplay As String = "Contacts and Users ( ACT! default)"
    <DefaultValue("Contacts and Users ( ACT! default)"), _
    TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableDisplayConverter)), _
    Category("ACT!"), _
    Description("The display contents of the list"), _
    Browsable(True)> _
    Public Property ACTTableDisplay() As String
        Get
            Return _ACTTableDisplay
        End Get
        Set(ByVal value As String)
            _ACTTableDisplay = value
        End Set
    End Property
    ''' <summary>
    ''' Passed as the ordering argument to the list-text helpers, so with the default "LastName" the
    ''' attached records are listed in last-name order.
    ''' </summary>
    Dim _ACTTableOrder As String = "LastName"
    <DefaultValue("LastName"), _
        Description("The display order of the list"), _
        Browsable(True), _
TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTContactTableFieldList)), _
    Category("ACT!")> _
    Public Property ACTTableOrder() As String
        Get
            Return _ACTTableOrder
        End Get
        Set(ByVal value As String)
            _ACTTableOrder = value
        End Set
    End Property
    ''' <summary>
    ''' Fixed name of the property that carries this control's value; it always returns "Text".
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"

        End Get
    End Property

    Private _HostFramework As Act.Framework.ActFramework
    Dim _HostApplication As Act.UI.ActApplication
#End Region

    ''' <summary>
    ''' The "..." button is the only child control; the constructor adds it and wires its Click
    ''' handler.
    ''' </summary>
    Friend WithEvents btn As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button
    Public Delegate Sub CustomEventArgs()
    Public Shared Event ButtonClick As CustomEventArgs

    Public Sub New()
        btn.Text = "..."
        Me.Controls.Add(btn)
        btn.Visible = True

        ' The Click handler is attached only when the control is not in design mode, so a click on
        ' the designer surface runs no picker.
        If Not Me.DesignMode Then
            AddHandler btn.Click, AddressOf btn_Click
        End If


        Try
        Catch ex As Exception

        End Try
        Me.Width = 300
        Me.TabIndex = 999
    End Sub

    ''' <summary>
    ''' A plain TextBox returns an empty control collection that refuses children. Returning a real
    ''' ControlCollection is what lets the constructor add the button.
    ''' </summary>
    Protected Overrides Function CreateControlCollection() As System.Web.UI.ControlCollection
        Return New System.Web.UI.ControlCollection(Me)
    End Function

    Private Sub SetVisibleControls()
        Me.Enabled = True


    End Sub

    ''' <summary>
    ''' ButtonClick is shared, so handlers receive it from every instance of this control. It is
    ''' raised before any picker opens.
    ''' </summary>
    Public Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim EA As New Gallanex.Common.Classes.CustomEventArgs
            RaiseEvent ButtonClick()
            If EA.Cancel = True Then
                Return
            End If


            ' Example: with ACTTable "Group", AttachGroups opens the group picker. If the user
            ' picks groups, SetGroups stores them on the current item and RefreshUI shows their
            ' names. Only the contact path also uses HostApplication.
            Select Case ACTTable
                Case "Company"
                    AttachCompanies(Me.HostFramework)
                Case "Contact"
                    AttachContacts()
                Case "Group"
                    AttachGroups(Me.HostFramework)
                Case "Opportunity"
                    AttachOpportunity(Me.HostFramework)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "txtAttachedTo_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the contact picker for the current bound item, with three False flags and runtime
    ''' mode. A Nothing result, for instance when no list comes back, leaves the item's contacts
    ''' unchanged.
    ''' </summary>
    Private Sub AttachContacts()
        Try
            Dim CL As Act.Framework.Contacts.ContactList = _
             CustomSubEntity.GetContactsfromPicker(HostApplication, _
                                                   Me.HostFramework, _
                                                   EntityBindingSource.Current, Me._ACTEntityContactText, False, False, False, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime)
            If CL Is Nothing Then Return

            ' EntityBindingSource.Current is typed Object, so SetContacts is resolved by late
            ' binding at run time. If the current item has no such member, the exception is caught
            ' below and logged.
            EntityBindingSource.Current.SetContacts(CL)
            ' Refreshes the text at once from the newly stored list rather than waiting for the
            ' binding source to raise CurrentItemChanged.
            Call EntityChanged(EntityBindingSource, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "txtContact_ButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as AttachContacts: picker, Nothing check, store the list, refresh. It uses the
    ''' framework passed in rather than HostApplication.
    ''' </summary>
    Private Sub AttachOpportunity(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            Dim OL As Act.Framework.Opportunities.OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, Me.EntityBindingSource.Current, Me._ACTEntityOpportunityText)
            If OL Is Nothing Then Return
            EntityBindingSource.Current.SetOpportunities(OL)
            Call EntityChanged(EntityBindingSource, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")
        End Try
    End Sub
    ''' <summary>
    ''' Group counterpart of AttachOpportunity. A Nothing picker result keeps the existing groups.
    ''' </summary>
    Private Sub AttachGroups(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            Dim CL As Act.Framework.Groups.GroupList = CustomSubEntity.GetGroupsFromPicker(HostFramework, EntityBindingSource.Current, Me._ACTEntityGroupText)
            If CL Is Nothing Then Return

            EntityBindingSource.Current.SetGroups(CL)
            Call EntityChanged(EntityBindingSource, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "txtGroup_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Company counterpart of AttachGroups. The chosen list replaces the item's companies through
    ''' SetCompanies, followed by an immediate refresh.
    ''' </summary>
    Private Sub AttachCompanies(ByVal HostFramework As Act.Framework.ActFramework)
        Try
            Dim CL As Act.Framework.Companies.CompanyList = CustomSubEntity.GetCompaniesFromPicker(HostFramework, EntityBindingSource.Current, Me._ACTEntityCompanyText)
            If CL Is Nothing Then Return
            EntityBindingSource.Current.SetCompanies(CL)
            Call EntityChanged(EntityBindingSource, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "txtCompany_ButtonClick")
        End Try
    End Sub


#Region "BoundControl Properties"
    Dim _EntityName As String = String.Empty
    <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), _
        Category("ACT!"), _
         Browsable(True)> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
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
    Private _EntityDescriptor As CustomEntityDescriptor

    ''' <summary>
    ''' Assigning a non-null manager triggers the first RefreshUI and re-enables the control.
    ''' Assigning Nothing only clears the field.
    ''' </summary>
    <Browsable(False)> _
       Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            If Not Value Is Nothing Then
                Me.RefreshUI(Nothing)
                Me.SetVisibleControls()
            End If
        End Set
    End Property
    Dim _EntityBindingSource As BindingSource
    Dim _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Unsubscribing from the old source first means a replaced source can no longer
            ' refresh this control.
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                ' RemoveHandler does nothing when the handler is not attached. Removing before
                ' adding therefore keeps exactly one subscription, even if the same source is
                ' assigned twice.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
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
    ''' Reads straight through to EntityDescriptor, so it throws NullReferenceException while no
    ''' descriptor has been set.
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

    Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Dim _EntityIcon As System.Drawing.Icon
    Dim _EntityBitMap As System.Drawing.Bitmap
    Dim _ACTField As String = String.Empty
    Dim _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Dim _ACTBindable As Boolean = True
    Dim _ACTisRemovable As Boolean = True
    Dim _ACTSecurity As String = String.Empty

#Region " Control Properties"
    ''' <summary>
    ''' Always reads as empty and ignores assignments. As a result, RefreshUI without an entity
    ''' manager always takes its silent early exit.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList)), _
 Category("ACT!"), _
Browsable(False), _
Description("Leave BLANK for this control")> _
Public Property ACTField() As String
        Get
            Return String.Empty
        End Get
        Set(ByVal val As String)
        End Set
    End Property
    <Category("ACT!"), _
    Description("The users and/or teams which have privileges to this feild"), _
     Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        Browsable(True)> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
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
    <Browsable(False), _
     Description("Is this control bindable to an ACT! field "), _
    Category("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property
    ''' <summary>
    ''' The Boolean field is exposed as a String, so VB conversion applies both ways. "True" or
    ''' "False" round-trip, and other text throws InvalidCastException on assignment.
    ''' </summary>
    <Browsable(False), _
     Description("Can the end-user remove this control from the form."), _
    Category("ACT!"), _
    DefaultValue(True), _
         TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable

        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the same field as ACTFieldDescriptor, but its setter discards the value, so the
    ''' descriptor can only be changed through ACTFieldDescriptor.
    ''' </summary>
    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
        End Set
    End Property

    ''' <summary>
    ''' Always returns Nothing and ignores any value assigned.
    ''' </summary>
    Public Property ButtonStyle() As String
        Get
            Return Nothing
        End Get
        Set(ByVal v As String)
        End Set
    End Property

    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing
    Dim _isEnabled As Boolean = True
    Dim _isVisible As Boolean = True
    ''' <summary>
    ''' Setting True also forces a white background. Setting False only records the flag and leaves
    ''' the colour as it is.
    ''' </summary>
    <Browsable(False)> _
    Public Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
            If Not Value Then Return
            Me.BackColor = Color.White
        End Set
    End Property
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal Value As Boolean)
            _isVisible = Value
        End Set
    End Property
    Dim _tooltip As String = String.Empty
    ''' <summary>
    ''' The tooltip is kept in a private field of this instance, not in the base property's storage,
    ''' so it lasts only as long as this control object.
    ''' </summary>
    <Browsable(True), Category("ACT!")>
    Overrides Property ToolTip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value
        End Set
    End Property
#End Region

    Private Sub Me_Changed() Handles MyBase.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The sender argument is not used; every caller passes either the binding source or Nothing.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try

            If EntityManager Is Nothing Then
                ' ACTField is always empty, so a missing entity manager always ends the refresh
                ' quietly rather than throwing.
                If ACTField = String.Empty Then

                    Exit Sub
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            End If
            Me.Enabled = True
            ' The text is always read-only, so attachments can be changed only through the "..."
            ' picker.
            Me.ReadOnly = True
            ' The inner Try swallows every failure, for example when there is no current item, and
            ' leaves Text at its previous value without logging.
            Try
                ' Each case asks the current item for its attached list, passing Nothing, and
                ' formats it with ACTTableDisplay and ACTTableOrder. Case Else covers "Contact"
                ' and any unrecognised table name.
                Select Case ACTTable
                    Case "Group"

                        Me.Text = CustomSubEntity.GetGroupListText(Me.HostFramework, _
                                                   CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Nothing), _
                                                   True, ACTTableDisplay, ACTTableOrder)
                    Case "Company"
                        Me.Text = CustomSubEntity.GetCompanyListText(Me.HostFramework, _
                                                     CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Nothing), _
                                                     True, ACTTableDisplay, ACTTableOrder)
                    Case "Opportunity"
                        ' Unlike the other cases, the opportunity list is fetched through late
                        ' binding on Current with no cast.
                        Me.Text = CustomSubEntity.GetOpportunityListText(Me.HostFramework, _
                                      EntityBindingSource.Current.GetOpportunities(Nothing), True, ACTTableDisplay, ACTTableOrder)
                    Case Else
                        Me.Text = CustomSubEntity.GetContactListText(Me.HostFramework, _
                                                     CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing), _
                                                      True, ACTTableDisplay, ACTTableOrder)
                End Select
            Catch : End Try

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' Single entry point for refreshing the text. It handles the binding source's
    ''' CurrentItemChanged event and is also called directly after each picker updates the current
    ''' item.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub


End Class

End Namespace
