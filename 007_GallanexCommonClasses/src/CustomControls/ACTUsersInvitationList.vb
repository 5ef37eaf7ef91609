' A user-list control, built on usrAppointmentInvitationStatus, that shows the users and contacts
' attached to the current custom sub-entity record. Refreshes start when an EntityManager is
' assigned or when the bound BindingSource changes its current item. RefreshUI then reads the
' current CustomSubEntityGallanex, splits its contacts into user and contact lists, and asks the
' base class to fill the grid for the activity of the hosting form. The getContacts indexer reads
' the grid back and turns the rows flagged isSelected into a ContactList. HostFramework,
' HostApplication and EntityBindingSource must be set before a refresh can fill anything.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports System.Collections.Generic
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Gallanex.Common.Classes._ComponentEditors
Imports System.Runtime.InteropServices
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Views
Imports Act.UI


Namespace CustomControls

    <System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom"), _
    System.Drawing.ToolboxBitmap(GetType(DataGridView)), _
    System.ComponentModel.Description("ACT! User invitation list ")> _
    Public Class ACTUsersInvitationList : Inherits usrAppointmentInvitationStatus

        ''' <summary>
        ''' Read by EntityDisplayName, which reads its DisplayName with no Nothing check.
        ''' </summary>
        Dim _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _HostApplication As Act.UI.ActApplication
        Private _HostFramework As ActFramework

        ''' <summary>
        ''' Default field name shown at design time; nothing in this class reads it.
        ''' </summary>
        Dim _ACTField As String = "ACTIVITY Users"
        Dim _ACTTable As String = String.Empty
        Dim _ACTBindable As Boolean = False
        Dim _isEnabled As Boolean = True
        Dim _isVisible As Boolean = True
        Dim _tooltip As String = String.Empty
        Dim _ACTisRemovable As Boolean = True
        Dim _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Stored as Boolean but exposed through the String property ShowAllUsers; RefreshUI
        ''' converts it back before passing it to PopulateGrid.
        ''' </summary>
        Dim _ShowAllUsers As Boolean = True

        ''' <summary>
        ''' These three lists stay Nothing until RefreshUI runs. AttachedContactAndUserList is
        ''' everything the entity links to, and the other two are split out of it.
        ''' </summary>
        Public AttachedUserList As ContactList = Nothing
        Public AttachedContactList As ContactList = Nothing
        Public AttachedContactAndUserList As ContactList = Nothing

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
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


        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike EntityName, this has no Nothing guard, so reading it before EntityDescriptor is
        ''' set raises a NullReferenceException.
        ''' </summary>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        ''' <summary>
        ''' Returns an empty string rather than failing when no manager is assigned, so the log text
        ''' in the EntityBindingSource setter can still be built before setup.
        ''' </summary>
        Public ReadOnly Property EntityName() As String
            Get
                If Not Me.EntityManager Is Nothing Then
                    Return Me.EntityManager.ManagedEntity.Name
                Else : Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Assigning a non-Nothing manager enables the control and refreshes at once. If
        ''' EntityBindingSource is not yet set, that refresh fails inside RefreshUI's Try and is
        ''' only logged, so assign the binding source first.
        ''' </summary>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then
                    Me.Enabled = True
                    RefreshUI(Nothing)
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

        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detach from the previous source first so that it no longer drives refreshes of
                ' this control.
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value
                Try
                    ' Events are left unwired in the designer, so only a running form reacts to
                    ' record changes.
                    If Not Me.DesignMode Then
                        If Not value Is Nothing Then
                            ' Removing before adding keeps exactly one subscription when the same
                            ' source is assigned twice; RemoveHandler on a handler that is not
                            ' attached does nothing.
                            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        Else
                            If Not _EntityBindingSource Is Nothing Then
                                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            End If
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ACTUsersInvitationList:SET:ACTParentBindingManager-EntityName=" & _
                    Me.EntityName.ToString)
                End Try
            End Set
        End Property


        ''' <summary>
        ''' Makes two passes over the grid: the first counts the rows whose isSelected column is
        ''' True, and the second copies their ID values, in grid order, into an array of that size.
        ''' For example, with five rows where rows 1 and 3 are checked, count2 is 2 and the array
        ''' holds those two IDs. Every grid row's DataRow must have isSelected and ID columns.
        ''' </summary>
        Default Public ReadOnly Property getContacts(ByVal SortCirteria As SortCriteria()) As ContactList
            Get
                Dim count As Integer = 0
                Dim count2 As Integer = 0
                For i As Integer = 0 To Me.GridEx.RowCount - 1
                    If Me.GridEx.GetRow(i).DataRow.Item("isSelected") = True Then
                        count2 += 1
                    End If
                Next
                ' VB declares arrays by upper bound, hence count2 - 1; with no rows selected this
                ' gives an empty array rather than an error.
                Dim array(count2 - 1) As Guid
                For i As Integer = 0 To Me.GridEx.RowCount - 1
                    If Me.GridEx.GetRow(i).DataRow.Item("isSelected") = True Then
                        array(count) = Me.GridEx.GetRow(i).DataRow.Item("ID")
                        count += 1
                    End If
                Next
                ' Uses HostFramework, so it must be set before the indexer is read.
                Dim ol As ContactList = Gallanex.Common.Classes.Contacts.GetContactListByIDs(Me.HostFramework, SortCirteria, array)
                Return ol
            End Get
        End Property

        <Browsable(False), _
        Category("ACT!"), _
        TypeConverter(GetType(DesignerTypeConverter)), _
        System.ComponentModel.Description("Can the end-user remove this control from the form."), _
        DefaultValue(True)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        <Category("ACT!"), _
        TypeConverter(GetType(DesignerTypeConverter)), _
        System.ComponentModel.Description("Show all users not just the invited user."), _
        Browsable(False), _
        DefaultValue(True)> _
        Public Property ShowAllUsers() As String
            Get
                Return _ShowAllUsers
            End Get
            Set(ByVal Value As String)
                _ShowAllUsers = Value
            End Set
        End Property

        <Browsable(False), _
        Category("ACT!"), _
      TypeConverter(GetType(ACTCustomTableFieldList)), _
      System.ComponentModel.Description("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Category("ACT!"), _
        Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
        Browsable(True)> _
       Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        <Browsable(False), _
        System.ComponentModel.Description("Set the ACT! table"), _
        Category("ACT!")> _
        Public Property ACTTable() As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal Value As String)
                _ACTTable = Value
            End Set
        End Property

        <Category("ACT!"), _
        System.ComponentModel.Description("Is this Bindable "), _
        Browsable(False)> _
        Public Property ACTBindable() As Boolean
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property


        <Browsable(False)> _
       Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                ' Changes only the colours and the stored flag, not the Enabled property. Setting
                ' False takes the parent's back colour, so Parent must already be set or a
                ' NullReferenceException follows.
                _isEnabled = Value
                If Value = False Then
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
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                ' Stores the flag and repaints; the control's Visible property is left unchanged.
                _isVisible = Value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(True), _
       Category("Custom")> _
         Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' A TabIndex of 999 and TabStop False keep the control out of keyboard tab navigation.
        ''' </summary>
        Sub New()

            MyBase.TabIndex = 999
            MyBase.TabStop = False

        End Sub

        ''' <summary>
        ''' Wired to CurrentItemChanged by the EntityBindingSource setter, so each record move
        ''' reloads the grid.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Every failure, including an unset EntityBindingSource or HostFramework, is caught and
        ''' logged, so the grid keeps its previous contents instead of an exception reaching the
        ''' caller.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            ' Populate controls from entity etc.
            Try
                ' With no current record there is nothing to list, so the grid is left untouched.
                If Me.EntityBindingSource.Current Is Nothing Then Exit Sub
                Dim userList As Act.Framework.Users.User() = Me.HostFramework.Users.Users
                ' The current item must be a CustomSubEntityGallanex, or the cast throws and the
                ' refresh is only logged.
                Me.AttachedContactAndUserList = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing)
                ' Both splits start from the same combined list, so users and contacts are
                ' separated without a second read of the entity.
                Me.AttachedUserList = _
                    Gallanex.Common.Classes.Users.GetUserListRemoveContacts(Me.HostApplication, Me.HostFramework, Me.AttachedContactAndUserList)
                Me.AttachedContactList = _
              Gallanex.Common.Classes.Contacts.GetContactListRemoveUsers(Me.HostFramework, Me.AttachedContactAndUserList)


                ' The host form must be frmSubEntityItemEditGallanexActivities. On any other form
                ' the cast fails, the error is logged, and the grid is not filled.
                usrAppointmentInvitationStatus.PopulateGrid( _
                Me.HostApplication, _
                Me.HostFramework, _
                DirectCast(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity, _
                CType(Me.ShowAllUsers, Boolean), _
                Me)

            Catch ex As Exception
                LogError.Write(ex, "ACTUsersInvitationList:RefreshUI")
            End Try

        End Sub

        Private Sub GridEx_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEx.CellValueChanged

            ' Exceptions raised while reading the current row, for example when no row is current,
            ' are logged under their own label rather than raised.
            Try
                ' Only edits in the selector (checkbox) column are examined.
                If e.Column.ActAsSelector Then
                    Dim CheckAll As Boolean = False
                    CheckAll = Me.GridEx.GetRow.IsChecked
                    Dim RowKey As String = CStr(Me.GridEx.GetRow.DataRow.Key)
                End If

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_FilesColorRules_CellValueChanged")
            End Try

        End Sub



    End Class

End Namespace
