' Shows the ACT! users in a drop-down list and selects the one tied to the current record of a
' bound entity. RefreshUI fills the list from HostFramework's users the first time it runs, then
' picks the user according to ACTField: the record creator or last editor by display name, both
' read-only, or the record manager by ID, which stays editable. RefreshUI runs whenever a non-null
' EntityManager is assigned and whenever EntityBindingSource reports a new current item. For
' "Record Manager", a choice made by the user is written back to the current entity through
' SetRecordManager. HostFramework, ACTField and EntityBindingSource should therefore be set before
' EntityManager.
Imports Act.Framework.CustomEntities
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class ACTUsersDropDown
    Inherits ComboBox

    Private _value As String = String.Empty
    ''' <summary>
    ''' Returns the name of the Value property, which carries this control's text.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName As Object
        Get
            Return "Value"
        End Get
    End Property
    ''' <summary>
    ''' Type-ahead completes against the listed users, and DropDownList style rules out free text,
    ''' so the text always comes from an item.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.DropDownStyle = ComboBoxStyle.DropDownList

        ' The binding-source field is still Nothing while the constructor runs, so this branch
        ' never attaches anything. The handler is attached by the EntityBindingSource setter
        ' instead.
        If Not Me.DesignMode Then
            If Me.EntityBindingSource IsNot Nothing Then
                AddHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End If
        Me.Width = 200
    End Sub


    Private Sub SetVisibleControls()


    End Sub

    ''' <summary>
    ''' Wraps Text, so reading it gives the text of the selected item and an empty string when
    ''' nothing is selected.
    ''' </summary>
    Public Property Value() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property
    'EntityName
    Private _EntityName As String = String.Empty
    <Category("ACT!"), _
     Browsable(True), _
      TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    'EntityDescriptor
    Private _EntityDescriptor As CustomEntityDescriptor
    <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    'EntityBindingSource
    Private _EntityBindingSource As BindingSource
    ''' <summary>
    ''' The old source is unhooked before the new one is hooked, so only the current source triggers
    ''' refreshes. Assigning the same source again does not subscribe twice, and assigning Nothing
    ''' just detaches.
    ''' </summary>
    <Browsable(False)> Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    'EntityManager
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)> Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning a manager refreshes at once, so the fields RefreshUI reads must already be
            ' set. Assigning Nothing only clears the field.
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property
    'EntityList
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)> Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    'EntityDisplayName

    <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Needs EntityDescriptor to be set, otherwise reading this throws a
            ' NullReferenceException.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property
    'EntityIcon
    Private _EntityIcon As Icon
    <Browsable(False)> Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property
    'EntityBitMap
    Private _EntityBitMap As Bitmap
    <Browsable(False)> Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    'HostFramework
    Private _HostFramework As ActFramework
    <Browsable(False)> Public Property HostFramework() As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As ActFramework)
            Me._HostFramework = value
        End Set
    End Property
    'ACTField
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Chooses what RefreshUI does: "Record Creator", "Last Edited By" or "Record Manager". Any
    ''' other value, including an empty string, leaves the list disabled. Changing it does not
    ''' refresh by itself.
    ''' </summary>
    <Browsable(True), _
     Category("ACT!"), _
     Description("Set the ACT! field to bind to"), _
    TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value

        End Set
    End Property
    'ACTFieldType
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = FieldDataType.String
    <Browsable(False)> Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    <Browsable(False)> Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property
    'ACTBindable
    <Browsable(False), _
    Category("ACT!"), _
    Description("Is this control bindable to an ACT! field ")> Public ReadOnly Property ACTBindable() As Boolean
        Get
            ' Always False here, unlike the numeric box, where this is a settable field.
            Return False
        End Get
    End Property

    Private _ACTisRemovable As Boolean = True
    <Browsable(False), _
    Category("ACT!"), _
    Description("Can the end-user remove this control from the form."), _
    DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter))> Public Property ACTisRemovable() As String
        Get
            ' The property is a String over a Boolean field, so VB converts in both directions.
            ' Reading returns "True" or "False", and assigning text that is not a Boolean throws
            ' an InvalidCastException.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property


    Private _ACTSecurity As String = String.Empty
    <Browsable(True), _
    Category("ACT!"), _
    Description("The users and/or teams which have privileges to this feild"), _
    Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property


    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)

            _isEnabled = value
            ' This only changes colours and does not touch Enabled. A disabled look blends with
            ' the parent's background, or falls back to the default colour when there is no
            ' parent.
            If value = False Then
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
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
            ' This stores the flag and repaints, but Visible itself is not changed.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    'MyProperties
    Private _tooltip As String = String.Empty
    <Browsable(True), _
     Category("Custom")> _
    Public Property Tooltip() As String
        Get

            Return _tooltip
        End Get
        Set(ByVal value As String)

            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The marker is anchored at the bottom-right of the clip rectangle. For example, a 200x21
        ' clip and a 16x16 image give a draw position of (184, 5). Both draws test Enabled, so
        ' both markers share that corner.
        If Me.Enabled = False Then e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)

        If Me.Enabled = False Then e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)


    End Sub
    ''' <summary>
    ''' Runs under two nested catches. The inner catch handles selection errors, and the outer catch
    ''' handles errors from missing setup, so a failure is logged and never reaches the caller.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)

        Try

            ' The list is bound only once, from HostFramework's users. If HostFramework is not set
            ' yet, the NullReferenceException lands in the outer catch and nothing else happens.
            If Me.DataSource Is Nothing Then Me.DataSource = Me.HostFramework.Users.Users
            ' The outer catch logs this error. Enabled keeps its previous value, because the next
            ' line is skipped.
            If Me.EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            Me.Enabled = True
            ' Errors while selecting, such as no current item or a failed cast, are logged here
            ' and the manager selection handler is attached again.
            Try

                Select Case Me.ACTField
                    Case "Record Creator"
                        Me.Enabled = False
                        ' Clearing the selection first means that when no user matches, the box
                        ' shows empty rather than the previous record's user.
                        Me.SelectedIndex = -1
                        Dim x As Act.Framework.Users.User
                        For Each x In Me.Items
                            ' Creator and last editor are matched by display name, so the first
                            ' user with that name wins. If nothing matches, nothing is selected.
                            If x.DisplayName = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).RecordCreator Then
                                Me.SelectedItem = x
                                Exit For
                            End If
                        Next

                    ' Works the same as the creator case, but compares against LastEditor.
                    Case "Last Edited By"
                        Me.Enabled = False
                        Me.SelectedIndex = -1
                        Dim x As Act.Framework.Users.User
                        For Each x In Me.Items
                            If x.DisplayName = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).LastEditor Then
                                Me.SelectedItem = x
                                Exit For
                            End If
                        Next
                    Case "Record Manager"
                        Me.Enabled = True
                        ' The handler is detached while the selection is set from code, so that
                        ' loading a record does not write its own manager back through
                        ' SetRecordManager.
                        RemoveHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                        Me.SelectedIndex = -1

                        Dim x As Act.Framework.Users.User
                        For Each x In Me.Items
                            ' Matching here is by user ID, not by display name, so users who share
                            ' a name are told apart.
                            If x.ID = DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).RecordManagerID Then
                                Me.SelectedItem = x
                                Exit For
                            End If
                        Next
                        ' Re-attached only after the selection is settled, so from here on only
                        ' changes made by the user are written back.
                        AddHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged

                    Case Else
                        ' Other field names leave whatever item was selected before, but the user
                        ' cannot change it.
                        Me.Enabled = False
                End Select
            Catch ex As Exception
                LogError.Write(ex, "TextBoxGallanex:RefreshUI")
                ' Restores the handler detached in the Record Manager case. Without this, a failed
                ' cast would leave user changes unsaved from then on.
                If Me.ACTField = "Record Manager" Then AddHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
            End Try


        Catch ex As Exception
            ' Reached when the data source cannot be bound or when no manager is set.
            LogError.Write(ex, "TextBoxGallanex:RefreshUI")
        End Try
    End Sub
    ''' <summary>
    ''' Forwards the binding source's CurrentItemChanged to RefreshUI, so the shown user follows the
    ''' current record.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

        RefreshUI(sender)

    End Sub


    ''' <summary>
    ''' Attached only in the Record Manager case. Passes the selected user, or Nothing when the
    ''' selection is cleared, to the current entity. A missing or wrong-typed current item is logged
    ''' rather than thrown.
    ''' </summary>
    Private Sub Me_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex).SetRecordManager(Me.SelectedItem)

        Catch ex As Exception
            LogError.Write(ex, "set_RecordManager")
        End Try

    End Sub

End Class
End Namespace
