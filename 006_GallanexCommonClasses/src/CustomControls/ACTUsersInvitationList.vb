' Shows the users and contacts invited to an activity, an activity template or the current custom
' sub-entity record, in the grid inherited from usrAppointmentInvitationStatus. The host assigns
' HostFramework and HostApplication, then either Activity or ActivityTemplate, or an
' EntityBindingSource whose CurrentItemChanged event triggers a reload. Assigning a non-null
' EntityManager also reloads at once. RefreshUI builds the combined attendee list, splits it into
' the public user and contact lists, and fills the grid through the shared PopulateGrid.
' getContacts turns the rows ticked in the grid back into a contact list, while the ACT-prefixed
' properties only hold designer settings.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.Contacts

Namespace CustomControls
''' <summary>
''' Grid of users and contacts invited to an activity, an activity template or the current
''' sub-entity record. The grid itself comes from usrAppointmentInvitationStatus.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.UserControl)), Category("Custom"), Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), Localizable(True), Browsable(True), _
Description("ACT! User invitation list ")> Public Class ACTUsersInvitationList
    Inherits usrAppointmentInvitationStatus
#Region "Schematic Config"

#End Region

#Region "Private Members"
    ''' <summary>
    ''' Used only for EntityDisplayName, which reads its DisplayName.
    ''' </summary>
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _HostApplication As Act.UI.ActApplication
    Private _HostFramework As Act.Framework.ActFramework
    Private _activity As Act.Framework.Activities.Activity
    Private _activityTemplate As Act.Framework.Activities.ActivityTemplate

    ''' <summary>
    ''' Designer default naming the field; it is only stored and returned by ACTField.
    ''' </summary>
    Private _ACTField As String = "ACTIVITY Users"
    Private _ACTTable As String = String.Empty
    Private _ACTBindable As Boolean = False

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' Kept as a Boolean behind the String-typed ShowAllUsers property, and passed to PopulateGrid
    ''' on every refresh.
    ''' </summary>
    Private _ShowAllUsers As Boolean = True

#End Region

#Region "Public Properties"
    <Browsable(False)> Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            ' Assigning a framework again does not re-subscribe to record changes; that happens
            ' only when EntityBindingSource is assigned.
            Me._HostFramework = Value
            ' Without a framework RefreshUI cannot run, so the control stops listening for record
            ' changes.
            If Me._HostFramework Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passed to the user split and to PopulateGrid in RefreshUI, so it should be set before the
    ''' first refresh.
    ''' </summary>
    Public Property HostApplication() As Act.UI.ActApplication
        Get
            Return Me._HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            Me._HostApplication = value
        End Set
    End Property

    Public Property Activity() As Act.Framework.Activities.Activity
        Get
            Return Me._activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            ' Setting an activity does not reload the grid; call the public RefreshUI afterwards.
            Me._activity = value
        End Set
    End Property

    Public Property ActivityTemplate() As Act.Framework.Activities.ActivityTemplate
        Get
            Return Me._activityTemplate
        End Get
        Set(ByVal value As Act.Framework.Activities.ActivityTemplate)
            ' Like Activity, this does not refresh; RefreshUI uses the template only when Activity
            ' is Nothing.
            Me._activityTemplate = value
        End Set
    End Property

    Public Property EntityIcon() As Icon
        Get
            Return Me._EntityIcon
        End Get
        Set(ByVal value As Icon)
            Me._EntityIcon = value
        End Set
    End Property
    Public Property EntityBitMap() As Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            Me._EntityBitMap = value
        End Set
    End Property
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Read straight from EntityDescriptor, so the descriptor must be assigned before this
            ' is read.
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Empty when no manager is set.
    ''' </summary>
    Public ReadOnly Property EntityName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Return String.Empty
            End If
        End Get
    End Property
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value
            ' A non-null manager enables the control and reloads the grid at once.
            If Not value Is Nothing Then
                Me.Enabled = True

                ' RefreshUI reads HostFramework first, so the framework and any binding source
                ' should be assigned before the manager. Otherwise this reload fails inside
                ' RefreshUI's Try, is logged, and leaves the grid unchanged.
                RefreshUI(Nothing)
            End If
        End Set
    End Property
    <Browsable(True)> Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            Me._EntityList = value
        End Set
    End Property
    Public Property EntityBindingSource() As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Handle any listeners of THIS ActBindingSource current item changed event
            If Not Me._EntityBindingSource Is Nothing Then
                ' Detaching from the previous source first means a replaced source no longer
                ' triggers RefreshUI.
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            Me._EntityBindingSource = value
            Try

                ' In the designer no handlers are attached.
                If Not Me.DesignMode Then 'Added 13Mar2009

                    If Not value Is Nothing Then
                        ' Removing the handler before adding it keeps a single subscription when
                        ' the same source is assigned again.
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    Else
                        If Not Me._EntityBindingSource Is Nothing Then
                            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        End If
                    End If
                End If
            Catch ex As Exception
                ' EntityName is empty in this message when no manager has been set.
                LogError.Write(ex, "ACTUsersInvitationList:SET:ACTParentBindingManager-EntityName=" + EntityName.ToString)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns the contacts whose grid rows have isSelected set, sorted by the given criteria. A
    ''' first pass counts the selected rows so the ID array can be sized before it is filled.
    ''' </summary>
    ReadOnly Property getContacts(ByVal SortCirteria() As Act.Shared.Collections.SortCriteria) As Act.Framework.Contacts.ContactList
        Get
            Dim clsContactList As Act.Framework.Contacts.ContactList

            Dim I As Integer = 0
            Dim k As Integer = 0
            ' Example: with four rows where rows 0 and 2 are ticked, k ends at 2.
            For r As Integer = 0 To Me.GridEx.RowCount - 1
                If Me.GridEx.GetRow(r).DataRow.item("isSelected") = True Then
                    k += 1
                End If
            Next
            ' An upper bound of k - 1 gives exactly k slots, so in the example the array holds two
            ' Guids. With no ticked rows the bound is -1, which gives an empty array.
            Dim guidAppointmentAttendees As System.Guid() = New System.Guid(k - 1) {}
            For r As Integer = 0 To Me.GridEx.RowCount - 1
                If Me.GridEx.GetRow(r).DataRow.item("isSelected") = True Then
                    ' The ID column must hold a Guid for this cast. IDs are stored in grid order,
                    ' so row 0 lands in slot 0 and row 2 in slot 1.
                    guidAppointmentAttendees(I) = CType(Me.GridEx.GetRow(r).DataRow.item("ID"), System.Guid)
                    I += 1
                End If
            Next
            ' Needs HostFramework to be set.
            clsContactList = Contacts.GetContactListByIDs(HostFramework, SortCirteria, guidAppointmentAttendees)
            Return clsContactList
        End Get
    End Property

#Region "Add additional properties here"
    ''' <summary>
    ''' Exposed as String but stored as Boolean. Setting "False" stores False and reads back as
    ''' "False". RefreshUI converts it again with CBool.
    ''' </summary>
    <Category("ACT!"), DefaultValue(True), Browsable(False), Description("Show all users not just the invited user."), TypeConverter(GetType(DesignerTypeConverter))> Public Property ShowAllUsers() As String
        Get
            Return _ShowAllUsers
        End Get
        Set(ByVal value As String)
            ' The String is converted to Boolean on assignment, so text other than a Boolean
            ' literal such as "True" or "False" raises an exception here.
            _ShowAllUsers = value
        End Set
    End Property

    <Browsable(False), Category("ACT!"), Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            Me._ACTField = value
        End Set
    End Property
    <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
        End Set
    End Property
    <Browsable(False), Category("ACT!"), Description("Set the ACT! table")> Public Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            Me._ACTTable = value
        End Set
    End Property

    ''' <summary>
    ''' Always False; assigned values are ignored.
    ''' </summary>
    <Browsable(False), Description("Is this Bindable ")> Property ACTBindable() As Boolean
        Get
            ' ACTBindable always reads False, whatever is stored in _ACTBindable.
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Names the property that carries this control's value.
    ''' </summary>
    <Browsable(False)> ReadOnly Property ACTPropertyName()
        Get
            Return "Text"
        End Get
    End Property

    <Browsable(False)> Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then
                ' The disabled look borrows the parent's background, and the enabled look is plain
                ' white. Either way the control is repainted, so this setter needs the control to
                ' have a parent.
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = System.Drawing.Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)> Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            ' Only the stored flag and a repaint change here; the control's own Visible property
            ' is not touched.
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Category("Custom")> Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' The text is only stored; this class does not attach it to a ToolTip component.
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Filled by RefreshUI: invited users only, contacts only, and both together.
    ''' </summary>
    Public AttachedUserList As ContactList = Nothing
    Public AttachedContactList As ContactList = Nothing
    Public AttachedContactAndUserList As ContactList = Nothing

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()
        ' Keeps the list out of the tab order.
        Me.TabIndex = 999
        Me.TabStop = False


    End Sub

#End Region

#Region "Private Events"
    ''' <summary>
    ''' Runs on each CurrentItemChanged of the bound source. The sender is forwarded, but
    ''' RefreshUI's result does not depend on it.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Entry point for callers after they change Activity or ActivityTemplate, because those
    ''' setters do not refresh by themselves.
    ''' </summary>
    Public Sub RefreshUI()
        RefreshUI(Nothing)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Attendees come from Activity first, then ActivityTemplate, then the current record. With
    ''' none of these, nothing changes. The attendees are then split into users and contacts, and
    ''' the grid is filled.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' A Nothing HostFramework throws here, and the catch below logs it, so neither the
            ' lists nor the grid change.
            Dim ListOfAllUsers() As Act.Framework.Users.User = HostFramework.Users.Users

            If Not Activity Is Nothing Then
                AttachedContactAndUserList = Activities.GetContacts(HostFramework, Activity)
            ElseIf Not ActivityTemplate Is Nothing Then
                AttachedContactAndUserList = Activities.GetContacts(HostFramework, ActivityTemplate)
            Else
                ' Returning here leaves the three Attached lists holding the values from the
                ' previous refresh.
                If EntityBindingSource.Current Is Nothing Then
                    Return
                End If
                ' The current item must be a CustomSubEntityGallanex, or the cast throws and the
                ' error is only logged.
                AttachedContactAndUserList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing)
            End If


            ' Both lists are derived from the same combined list, so a later change to one of them
            ' does not affect the other.
            AttachedUserList = Users.GetUserListRemoveContacts(HostApplication, HostFramework, AttachedContactAndUserList)
            AttachedContactList = Contacts.GetContactListRemoveUsers(HostFramework, AttachedContactAndUserList)


            ' On the activity edit form, the form's own activity or template is used instead of
            ' this control's properties.
            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                ' On the edit form, a non-null Activity on the form wins over its template, just
                ' as this control's own properties are ordered.
                If CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity Is Nothing Then
                    ' CBool turns the String-typed ShowAllUsers back into the stored Boolean.
                    usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).ActivityTemplate, CBool(ShowAllUsers), CType(Me, usrAppointmentInvitationStatus))
                Else
                    usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity, CBool(ShowAllUsers), CType(Me, usrAppointmentInvitationStatus))
                End If
            Else

                ' Outside the edit form, when only a current record supplied the attendees, no
                ' PopulateGrid call is made. The Attached lists are refreshed, but the grid keeps
                ' its previous rows.
                If Not Activity Is Nothing Then
                    usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, Activity, CBool(ShowAllUsers), CType(Me, usrAppointmentInvitationStatus))
                ' If both Activity and ActivityTemplate are set, only the Activity fills the grid.
                ElseIf Not ActivityTemplate Is Nothing Then
                    usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, ActivityTemplate, CBool(ShowAllUsers), CType(Me, usrAppointmentInvitationStatus))
                End If


            End If


        Catch ex As Exception
            LogError.Write(ex, "ACTUsersInvitationList:RefreshUI")
        End Try
    End Sub



    ''' <summary>
    ''' Wired with Handles to the inherited GridEx, so it runs for every cell edit. Exceptions are
    ''' logged rather than raised to the grid.
    ''' </summary>
    Private Sub GridEx_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEx.CellValueChanged
        Try
            ' Only edits in the selector column, the check box that marks a row, go further.
            If e.Column.ActAsSelector Then
                Dim bool As Boolean = False
                bool = Me.GridEx.GetRow.IsChecked
                Dim key As String = Me.GridEx.GetRow.DataRow.Key
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_CellValueChanged")
        End Try
    End Sub
#End Region

End Class
End Namespace
