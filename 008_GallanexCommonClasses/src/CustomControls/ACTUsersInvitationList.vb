' Defines a grid control that shows the users, teams and contacts invited to an ACT! activity, and
' several AttachedTo text controls that each preset one ACT! table. A BindingSource drives the
' grid. Assigning EntityBindingSource subscribes EntityChanged to CurrentItemChanged, so each
' current-item change runs RefreshUI, and assigning a non-null EntityManager also runs it.
' RefreshUI reads the contacts of the current CustomSubEntityGallanex, splits them into the three
' Attached lists and passes the grid to the inherited PopulateGrid along with the hosting form's
' activity. HostFramework and HostApplication must be set before a refresh or a getContacts call,
' because both use them. The AttachedTo subclasses differ only in the table, field and sort field
' their constructors assign.
Imports System
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Users
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Classes.CustomControls


Namespace CustomControls


<Category("Custom")> _
<DescriptionAttribute("ACT! User invitation list ")> _
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
<ToolboxBitmap(GetType(DataGridView))> _
<System.ComponentModel.Browsable(True)> _
<Localizable(True)> _
Partial Public Class ACTUsersInvitationList
    Inherits usrAppointmentInvitationStatus

    ''' <summary>
    ''' Used only to supply EntityDisplayName, so it must be assigned before that property is read.
    ''' </summary>
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Drawing.Icon
    Private _EntityBitMap As Drawing.Bitmap
    Private _HostApplication As ActApplication
    Private _HostFramework As ActFramework
    ''' <summary>
    ''' Each RefreshUI rebuilds these three lists: first the combined list from the current entity,
    ''' then a users-only list and a contacts-only list. They stay Nothing until the first refresh
    ''' succeeds.
    ''' </summary>
    Public AttachedUserList As Act.Framework.Contacts.ContactList = Nothing
    Public AttachedContactList As Act.Framework.Contacts.ContactList = Nothing
    Public AttachedContactAndUserList As Act.Framework.Contacts.ContactList = Nothing


    ''' <summary>
    ''' Setting this to Nothing also detaches EntityChanged from the binding source, so no refresh
    ''' can run without a framework.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            _HostFramework = Value

            If _HostFramework Is Nothing And _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    Public Property HostApplication() As ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal Value As ActApplication)
            _HostApplication = Value
        End Set
    End Property
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            _EntityIcon = Value
        End Set
    End Property
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            _EntityBitMap = Value
        End Set
    End Property
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty string when no manager is assigned, which lets the EntityBindingSource
    ''' setter build its error-log message without a manager.
    ''' </summary>
    Public ReadOnly Property EntityName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Return String.Empty
            End If
        End Get
    End Property
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            ' Assigning a manager enables the control and refreshes it at once with no sender.
            ' Assigning Nothing only stores the value; it leaves the control enabled and the grid
            ' as it was.
            If EntityManager IsNot Nothing Then
                Me.Enabled = True
                RefreshUI(Nothing)
            End If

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
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property


    ''' <summary>
    ''' Switching binding sources moves the CurrentItemChanged subscription from the old source to
    ''' the new one, so only one source drives RefreshUI.
    ''' </summary>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' Detach from the previous source before it is replaced; otherwise it would keep
            ' triggering refreshes.
            If _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = Value
            Try
                ' In the designer no handler is attached, so refreshes happen only at run time.
                If Not Me.DesignMode Then
                    If Value IsNot Nothing Then
                        ' Removing before adding keeps a single subscription even when the same
                        ' source is assigned twice. RemoveHandler does nothing for a delegate that
                        ' is not subscribed.
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    Else
                        If _EntityBindingSource IsNot Nothing Then
                            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Failures are logged together with the entity name rather than thrown out of the
                ' setter.
                LogError.Write(ex, "ACTUsersInvitationList:SET:ACTParentBindingManager-EntityName=" & EntityName.ToString)
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Default indexer that builds an ACT! contact list from the grid rows whose isSelected column
    ''' is True, sorted by the given criteria. It works in two passes: it counts the selected rows,
    ''' then fills a Guid array of exactly that size with each selected row's ID.
    ''' </summary>
    Default Public ReadOnly Property getContacts(ByVal SortCirteria As SortCriteria()) As ContactList
        Get
            Dim IDList() As System.Guid 'array of Guids
            Dim ContactList As Act.Framework.Contacts.ContactList 'Contact list
            Dim i As Integer = 0


            '//find out how many rows are selected
            Dim countSelectedRows As Integer = 0
            For rowIndex = 0 To Me.GridEx.RowCount - 1
                If Me.GridEx.GetRow(rowIndex).DataRow.item("isSelected") = True Then
                    countSelectedRows += 1
                End If
            Next

            ' For example, with 5 rows where rows 1 and 3 are selected, the count is 2, ReDim
            ' IDList(1) creates two slots, and the second pass stores those IDs at indexes 0 and
            ' 1. With no selected rows, ReDim IDList(-1) gives an empty array.
            ReDim IDList(countSelectedRows - 1) '//create the array based on the selected row count
            For rowIndex = 0 To Me.GridEx.RowCount - 1

                If Me.GridEx.GetRow(rowIndex).DataRow.item("isSelected") = True Then
                    '//if current row is selectd
                    IDList(i) = Me.GridEx.GetRow(rowIndex).DataRow.item("ID") '//add it to the list
                    i += 1
                End If
            Next

            ' Relies on HostFramework, which must be set first.
            ContactList = Contacts.GetContactListByIDs(Me.HostFramework, SortCirteria, IDList) 'create the list
            Return ContactList 'return the list
        End Get
    End Property

    ''' <summary>
    ''' The flag is stored as a Boolean but exposed as a String through DesignerTypeConverter, so
    ''' values pass through Visual Basic's String/Boolean conversion, under which "True" and "False"
    ''' round-trip.
    ''' </summary>
    Private _ACTisRemovable As Boolean = True
    <Category("ACT!"), _
     DefaultValue(True), _
     TypeConverter(GetType(DesignerTypeConverter)), _
     Description("Can the end-user remove this control from the form."), _
     Browsable(False)> _
    Public Property ACTisRemovable() As String
        Get
            Return (Me._ACTisRemovable)
        End Get
        Set(ByVal value As String)
            Me._ACTisRemovable = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Boolean behind a String property, like ACTisRemovable. RefreshUI turns it back
    ''' with CBool and passes it to PopulateGrid.
    ''' </summary>
    Private _ShowAllUsers As Boolean = True
    <Browsable(False), _
     Description("Show all users not just the invited user."), _
     Category("ACT!"), _
     DefaultValue(True), _
     TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ShowAllUsers() As String
        Get
            Return (Me._ShowAllUsers)
        End Get
        Set(ByVal value As String)
            Me._ShowAllUsers = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to the activity users field name until the designer changes it.
    ''' </summary>
    Private _ACTField As String = "ACTIVITY Users"
    <Description("Set the ACT! field "), _
     Category("ACT!"), _
     TypeConverter(GetType(ACTCustomTableFieldList)), _
     Browsable(False)> _
    Public Property ACTField() As String
        Get
            Return (Me._ACTField)
        End Get
        Set(ByVal value As String)
            Me._ACTField = value
        End Set
    End Property

    ''' <summary>
    ''' Edited in the designer through a custom form editor and kept as a plain string.
    ''' </summary>
    Private _ACTSecurity As String = String.Empty
    <Category("ACT!"), _
     Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     Description("The users and/or teams which have privileges to this feild"), _
     Browsable(True)> _
    Public Property ACTSecurity() As String
        Get
            Return (Me._ACTSecurity)
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
        End Set
    End Property

    Private _ACTTable As String = String.Empty
    <Description("Set the ACT! table"), _
     Browsable(False), _
     Category("ACT!")> _
    Public Property ACTTable() As String
        Get
            Return (Me._ACTTable)
        End Get
        Set(ByVal value As String)
            Me._ACTTable = value
        End Set
    End Property
    ''' <summary>
    ''' Always reports False and discards any assigned value.
    ''' </summary>
    <Description("Is this Bindable "), _
     Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    Private _ACTBindable As Boolean = False

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property
    Private _isEnabled As Boolean = True
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value

            ' A disabled control takes its parent's background, or the inherited default when there
            ' is no Parent yet.
            If Not value Then
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                ' An enabled control always paints on white, and Invalidate makes either color
                ' appear at once.
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only the flag is stored and a repaint is requested; the control's own Visible
            ' property is not changed.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property
    Private _tooltip As String = String.Empty
    <Category("Custom"), _
     Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' The text is only stored, followed by a repaint request.
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' With TabStop False the control is skipped during keyboard tab navigation, and TabIndex 999
    ''' places it after the usual controls in the tab order.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.TabIndex = 999
        Me.TabStop = False
    End Sub

    ''' <summary>
    ''' Called on the binding source's CurrentItemChanged and forwards the source to RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub
    ''' <summary>
    ''' Rebuilds the attached lists and the grid from the binding source's current item.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' Nothing is shown when the binding source has no current item, for example when its
            ' list is empty.
            If EntityBindingSource.Current Is Nothing Then Exit Sub

            Dim SelectedUsers As Act.Framework.Users.User()

            SelectedUsers = HostFramework.Users.Users

            'get attached contants and users list from activity in one list
            AttachedContactAndUserList = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing)

            'split the attached users list into user and contact-only lists
            AttachedUserList = Gallanex.Common.Classes.Users.GetUserListRemoveContacts(Me.HostApplication, Me.HostFramework, AttachedContactAndUserList)
            AttachedContactList = Gallanex.Common.Classes.Contacts.GetContactListRemoveUsers(Me.HostFramework, AttachedContactAndUserList)


            'display all company, division users, teams not just the invited ones and show which ones were invited
            usrAppointmentInvitationStatus.PopulateGrid(Me.HostApplication, Me.HostFramework, CType(FindForm, frmSubEntityItemEditGallanexActivities).Activity, CBool(Me.ShowAllUsers), Me)
        Catch ex As Exception
            ' Every failure, including an unset HostFramework or binding source, is logged and
            ' swallowed, so a failed refresh never reaches the caller.
            LogError.Write(ex, "ACTUsersInvitationList:RefreshUI")

        End Try

    End Sub
    ''' <summary>
    ''' Acts only when the changed column is the selector (check box) column, and then reads the
    ''' current row's check state and key.
    ''' </summary>
    Private Sub GridEx_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEx.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim isChecked As Boolean = False
                isChecked = Me.GridEx.GetRow.IsChecked
                Dim tt As String = Me.GridEx.GetRow.DataRow.Key

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_CellValueChanged")
        End Try
    End Sub
#Region "Custom Controls"


#End Region

End Class


''' <summary>
''' Unlike the other AttachedTo variants, this one presets no table or field and leaves them to the
''' designer. By default it asks for the designer wizard named by RunDesignerWizardName.
''' </summary>
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
<Category("Custom")> _
<ToolboxBitmap(GetType(TextBox))> _
<System.ComponentModel.Browsable(True)> _
<DescriptionAttribute("ACT! Table ")> _
<Localizable(True)> _
Public Class AttachedToTextCustomTable
    Inherits AttachedTo

    Public Sub New()
        Me.TabIndex = 999
        Me.TabStop = False
    End Sub
    Private _RunDesignerWizard As Boolean = True

    Public Property RunDesignerWizard() As Boolean
        Get
            Return _RunDesignerWizard
        End Get

        Set(ByVal value As Boolean)
            _RunDesignerWizard = value
        End Set
    End Property
    Public ReadOnly Property RunDesignerWizardName() As String
        Get
            Return "EditorParentChildFields"
        End Get
    End Property
End Class

<Category("Custom")> _
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
<ToolboxBitmap(GetType(TextBox))> _
<System.ComponentModel.Browsable(True)> _
<Localizable(True), DescriptionAttribute("ACT! Table ")> _
Public Class AttachedToTextOpportunity
    Inherits AttachedTo


    ''' <summary>
    ''' Binds to the Opportunity table and uses Opportunity Name both as the shown field and as the
    ''' sort order.
    ''' </summary>
    Public Sub New()
        Me.ACTTable = "Opportunity"
        Me.ACTField = "Opportunity Name"
        Me.ACTTableOrder = "Opportunity Name"
        Me.TabIndex = 999
        Me.TabStop = False
    End Sub
End Class

<Category("Custom")> _
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
<ToolboxBitmap(GetType(TextBox))> _
<System.ComponentModel.Browsable(True)> _
<Localizable(True), DescriptionAttribute("ACT! Table ")> _
Public Class AttachedToTextGroup
    Inherits AttachedTo


    ''' <summary>
    ''' Binds to the Group table and shows and sorts by Group Name.
    ''' </summary>
    Public Sub New()
        Me.ACTTable = "Group"
        Me.ACTField = "Group Name"
        Me.ACTTableOrder = "Group Name"
        Me.TabIndex = 999
        Me.TabStop = False

    End Sub
End Class


<Category("Custom")> _
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
<ToolboxBitmap(GetType(TextBox))> _
<System.ComponentModel.Browsable(True)> _
<Localizable(True), DescriptionAttribute("ACT! Table ")> _
Public Class AttachedToTextCompany
    Inherits AttachedTo


    ''' <summary>
    ''' Binds to the Company table and shows and sorts by the Company field.
    ''' </summary>
    Public Sub New()
        Me.ACTTable = "Company"
        Me.ACTField = "Company"
        Me.ACTTableOrder = "Company"
        Me.TabIndex = 999
        Me.TabStop = False

    End Sub
End Class

<Category("Custom")> _
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
<ToolboxBitmap(GetType(TextBox))> _
<System.ComponentModel.Browsable(True)> _
<Localizable(True), DescriptionAttribute("ACT! Table ")> _
Public Class AttachedToTextContact
    Inherits AttachedTo


    ''' <summary>
    ''' Binds to the Contact table; it shows the Contact field but sorts by LastName.
    ''' </summary>
    Public Sub New()
        Me.ACTTable = "Contact"
        Me.ACTField = "Contact"
        Me.ACTTableOrder = "LastName"
        Me.TabIndex = 999
        Me.TabStop = False

    End Sub
End Class

End Namespace
