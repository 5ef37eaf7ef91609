' A ComboBox that lists ACT! users and shows which user is tied to the current record of a bound
' entity list; only the "Record Manager" field can be changed. The caller sets HostFramework,
' EntityBindingSource and ACTField, then EntityManager, because assigning a non-null EntityManager
' runs the first RefreshUI. After that, each CurrentItemChanged on the binding source runs
' RefreshUI again through EntityChanged. RefreshUI fills the list once from the framework's users
' and selects the user who matches the current record's creator, last editor or manager. When the
' user picks a new manager, Me_SelectedIndexChanged writes it back with SetRecordManager.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel.Design
Imports Act.Framework
Imports Gallanex.Common.Utilities


Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class ACTUsersDropDown
    Inherits ComboBox


#Region " Private Members "
    Private _value As String = String.Empty
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _ACTField As String = String.Empty
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    Private _HostFramework As Act.Framework.ActFramework
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
#End Region

#Region " Public Property "
    ''' <summary>
    ''' Names the property that holds this control's value, which is Value.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property ACTPropertyName()
        Get
            Return "Value"
        End Get
    End Property

    ''' <summary>
    ''' The DropDownList style with list-item autocomplete lets the user type to jump to a user, but
    ''' never to enter a name that is not in the list.
    ''' </summary>
    Public Sub New()
        Me.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems


        Me.DropDownStyle = ComboBoxStyle.DropDownList

        If Not DesignMode Then
            If Not Me.EntityBindingSource Is Nothing Then
                AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End If

        Me.Width = 200
    End Sub

    Private Sub SetVisibleControls()

    End Sub

    ''' <summary>
    ''' Reads and writes the combo box Text, which is the text shown for the selected user.
    ''' </summary>
    Public Property Value() As String
        Get
            Return Text
        End Get
        Set(ByVal Value As String)
            Text = Value
        End Set
    End Property

    <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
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
    ''' <summary>
    ''' The setter detaches EntityChanged from the old source before it switches sources, so record
    ''' changes on a source that was replaced no longer refresh this control.
    ''' </summary>
    <Browsable(False)> Public Property EntityBindingSource() As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            If Not Me._EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            ' Removing before adding leaves exactly one subscription, even if the same source is
            ' assigned twice.
            If Not value Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not Me._EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning a manager refreshes at once, so the other inputs must already be set. If they are
    ''' not, the refresh fails inside its Try blocks, and the list is left unfilled or with nothing
    ''' selected.
    ''' </summary>
    <Browsable(False)> Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property
    <Browsable(False)> Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            Me._EntityList = value
        End Set
    End Property

    ''' <summary>
    ''' Raises a NullReferenceException if EntityDescriptor has not been assigned.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> Public Property EntityIcon() As Icon
        Get
            Return Me._EntityIcon
        End Get
        Set(ByVal value As Icon)
            Me._EntityIcon = value
        End Set
    End Property

    <Browsable(False)> Public Property EntityBitMap() As Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            Me._EntityBitMap = value
        End Set
    End Property

    <Browsable(False)>
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            Me._HostFramework = Value
            ' Clearing the framework also detaches from the binding source, so later record
            ' changes do not refresh the list.
            If Me._HostFramework Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    <Category("ACT!"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            Me._ACTField = value
        End Set
    End Property

    <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
        End Set
    End Property

    <Browsable(False)> Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    <Browsable(False)> Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return Me._ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            Me._ACTFieldType = value
        End Set
    End Property

    ''' <summary>
    ''' Always False, so this control reports that it cannot be bound to an ACT! field.
    ''' </summary>
    <Browsable(False), Description("Is this control bindable to an ACT! field ")> ReadOnly Property ACTBindable() As Boolean
        Get
            Return False
        End Get
    End Property


    <Browsable(False)> Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Setting False reads Parent.BackColor, so the control must already sit in a container
            ' before it is disabled.
            If value = False Then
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
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Category("Custom")> Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region " Public Method "

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' The sender argument is not used; every call does the same full refresh from the binding
    ''' source's current record.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            'Set items
            If Me.DataSource Is Nothing Then
                Me.DataSource = Me.HostFramework.Users.Users
            End If

            ' Without a manager, an empty ACTField is treated as unconfigured and left alone,
            ' while a named field is an error that is logged but not raised.
            If EntityManager Is Nothing Then
                If Me.ACTField = String.Empty Then
                    'Do Nothing OK
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            Else
                ' The control is enabled first; then each field case decides the final state.
                Enabled = True
                Try

                    ' With no current record, the selection and enabled state are left as they
                    ' were.
                    If EntityBindingSource.Current Is Nothing Then
                    Else
                        Select Case ACTField
                            Case "Record Creator"
                                ' Creator and editor are matched by DisplayName. If two users
                                ' share a name, the first in list order wins. If nothing matches,
                                ' nothing is selected.
                                Enabled = False  'Display only fields
                                SelectedIndex = -1
                                For Each u As Act.Framework.Users.User In Items
                                    If u.DisplayName = CType(EntityBindingSource.Current, CustomSubEntityGallanex).RecordCreator Then
                                        SelectedItem = u
                                        Exit For
                                    End If
                                Next
                            Case "Last Edited By"
                                Enabled = False 'Display only fields
                                SelectedIndex = -1
                                If Not EntityBindingSource.Current Is Nothing Then
                                    For Each u As Act.Framework.Users.User In Items
                                        If u.DisplayName = CType(EntityBindingSource.Current, CustomSubEntityGallanex).LastEditor Then
                                            SelectedItem = u
                                            Exit For
                                        End If
                                    Next
                                End If
                            ' Unlike creator and editor, the manager is matched by user ID, not by
                            ' display name.
                            Case "Record Manager"
                                Enabled = True
                                ' The handler is detached while the selection is set from code,
                                ' because otherwise clearing to -1 and selecting the match would
                                ' write managers back to the record. The Catch below reattaches it
                                ' when a failure happens partway through.
                                RemoveHandler SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                                SelectedIndex = -1
                                If Not EntityBindingSource.Current Is Nothing Then
                                    For Each u As Act.Framework.Users.User In Items
                                        If u.ID = CType(EntityBindingSource.Current, CustomSubEntityGallanex).RecordManagerID Then
                                            SelectedItem = u
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' Reattached only after the selection matches the record, so from
                                ' here on only user choices call SetRecordManager.
                                AddHandler SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                            ' Any other field name disables the control and leaves its selection
                            ' unchanged.
                            Case Else
                                Enabled = False
                        End Select
                    End If
                Catch
                    'Some entities might not have record creator, last editor or manager, so ignore
                    If ACTField = "Record Manager" Then AddHandler SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                End Try

            End If

        Catch ex As Exception
            ' Every failure that escapes the inner Try is logged, never raised, so the calling
            ' form keeps running.
            LogError.Write(ex, "TextBoxGallanex:RefreshUI")
        End Try
    End Sub
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Hooked to the binding source's CurrentItemChanged, so each record move or edit re-selects
    ''' the matching user.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Writes the chosen user as the current record's manager. It is attached only while ACTField
    ''' is "Record Manager" and only after RefreshUI has run.
    ''' </summary>
    Private Sub Me_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CType(EntityBindingSource.Current, CustomSubEntityGallanex).SetRecordManager(CType(SelectedItem, Act.Framework.Users.User))
        Catch ex As Exception
            ' A failed write is logged and the combo keeps the user's choice.
            LogError.Write(ex, "set_RecordManager")
        End Try
    End Sub
#End Region

End Class
End Namespace
