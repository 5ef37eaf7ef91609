' Shows the host framework's ACT! users in a drop-down list and ties the selection to one user
' field of the current custom sub-entity record. Assigning EntityManager, or a record change
' raised by EntityBindingSource, runs RefreshUI. RefreshUI loads the user list once and then,
' depending on ACTField, selects the record creator, the last editor or the record manager. Only
' the record-manager case stays enabled, and only that case attaches the selection-changed
' handler, so picking a user there writes it back to the current record. HostFramework and
' EntityBindingSource need to be assigned before EntityManager, because the refresh that this
' assignment starts reads both.
Imports System.ComponentModel
Imports Act.Framework.Users
Imports Act.Framework.Database
Imports Act.Framework
Imports Act.Framework.CustomEntities
Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))>
Public Class ACTUsersDropDown
    Inherits System.Windows.Forms.ComboBox
    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Names the Value property below, which reads and writes the combo box Text.
            Return "Value"
        End Get

    End Property
    Sub New()

        ' The DropDownList style limits the text to items in the list, and auto-complete searches
        ' those same list items as the user types.
        Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Me.AutoCompleteSource = AutoCompleteSource.ListItems
        Me.DropDownStyle = ComboBoxStyle.DropDownList

        ' The handler is attached here only if a binding source already exists when the control is
        ' built; otherwise the EntityBindingSource setter attaches it.
        If Not Me.DesignMode AndAlso EntityBindingSource IsNot Nothing Then
            AddHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End If
        Me.Width = 200
    End Sub
    Private Sub SetVisibleControls()

    End Sub
    Private _value As String = String.Empty
    Public Overloads Property Value() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property
#Region "Entity Settings"
    Private _EntityName As String = String.Empty
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    <Browsable(True)>
    <Category("ACT!")>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    Private _EntityDescriptor As CustomEntityDescriptor
    <Browsable(True)>
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property
    Private _EntityBindingSource As BindingSource
    <Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(value As BindingSource)
            ' The old source is unsubscribed first, so a replaced source no longer triggers
            ' refreshes of this control.
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                ' Removing before adding keeps exactly one subscription even when the same source
                ' is assigned again, so one record change never refreshes twice.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Assigning a manager refreshes at once; if HostFramework is still Nothing, that
            ' refresh fails and only logs the error, so assign it and EntityBindingSource first.
            _EntityManager = value
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws if EntityDescriptor has not been assigned.
            Return EntityDescriptor.DisplayName

        End Get
    End Property

    Private _EntityIcon As Icon
    <Browsable(False)>
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As Icon)
            _EntityIcon = Value
        End Set
    End Property
    Private _EntityBitMap As Bitmap
    <Browsable(False)>
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

#End Region
    Private _HostFramework As ActFramework
    <Browsable(False)>
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)

            _HostFramework = value
            ' Clearing the host framework also detaches the record-change handler, so the control
            ' stops refreshing until a binding source is assigned again.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    Private _ACTField As String = String.Empty

    <TypeConverter(GetType(ACTCustomTableFieldList))>
    <Browsable(True)>
    <Category("ACT!")>
    <Description("Set the ACT! field to bind to")>
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(ByVal Value As String)
            Me._ACTField = Value
        End Set
    End Property
    Private _ACTFieldType As FieldDataType = FieldDataType.String
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    <Category("ACT!")>
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <Browsable(True)>
    <Description("The users and/or teams which have privileges to this feild")>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property
    <Browsable(False)>
    Public Property ACTFieldType() As FieldDataType
        Get
            Return _ACTFieldType
        End Get        
        Set(ByVal Value As FieldDataType)
            _ACTFieldType = Value
        End Set
    End Property
    <Browsable(False)>
    <Description("Is this control bindable to an ACT! field ")>
    Public ReadOnly Property ACTBindable() As Boolean
        Get
            ' Always False here, whereas the numeric text box keeps bindability as a settable
            ' flag.
            Return False
        End Get
    End Property
    <Description("Can the end-user remove this control from the form.")>
    <Category("ACT!")>
    <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))>
    <Browsable(False)>
    <DefaultValue(True)>
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
#Region "icon properties"
    Private _isEnabled As Boolean = True
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Disabling copies the parent's background colour, so the control must already have a
            ' parent; enabling resets the colour to white. Only the colour and a repaint change,
            ' not the Enabled property.
            If value = False Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = System.Drawing.Color.White
            End If
            Me.Invalidate()
        End Set
    End Property
    Private _isVisible As Boolean = True
    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only the flag is stored and a repaint requested; the base Visible property is not
            ' changed.
            _isVisible = value

            Me.Invalidate()
        End Set
    End Property

    Private _tooltip As String = String.Empty
    <Browsable(True)>
    <Category("Custom")>
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' The text is stored and the control repainted; nothing here attaches it to a ToolTip
            ' component.
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Runs on every manager assignment and every current-record change. The outer Try catches the
    ''' missing-manager exception and any failure while loading users, logging them so they do not
    ''' escape the event.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' The user list is loaded only while no DataSource is set, so later refreshes reuse
            ' the same list and change only the selection.
            If Me.DataSource Is Nothing Then
                Me.DataSource = HostFramework.Users.Users
            End If
            If EntityManager Is Nothing Then
                ' With no manager and no field the call returns quietly; with a field but no
                ' manager it throws to the outer handler, which logs it.
                If Me.ACTField = String.Empty Then 'probably in design mode
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If

            Else
                ' Enabled is reset before the field switch, and each case then sets its own state.
                Me.Enabled = True

                Try
                    Select Case Me.ACTField
                        Case "Record Creator"
                            ' Creator and last editor are shown but cannot be changed, so these
                            ' cases disable the control.
                            Me.Enabled = False
                            Me.SelectedIndex = -1
                            For Each x As Act.Framework.Users.User In Me.Items
                                ' The creator and last editor are matched by display name, but the
                                ' manager is matched by ID. When no user matches, nothing is
                                ' selected.
                                If x.DisplayName = CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).RecordCreator Then
                                    Me.SelectedItem = x
                                    Exit For
                                End If
                            Next
                        Case "Last Edited By"
                            Me.Enabled = False
                            Me.SelectedIndex = -1
                            For Each x As Act.Framework.Users.User In Me.Items
                                If x.DisplayName = CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).LastEditor Then
                                    Me.SelectedItem = x
                                    Exit For
                                End If
                            Next
                        Case "Record Manager"
                            Me.Enabled = True
                            ' The handler is detached while the selection is set from the record,
                            ' so showing the stored manager is not written straight back through
                            ' SetRecordManager, and clearing to -1 does not touch the record
                            ' either.
                            RemoveHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                            Me.SelectedIndex = -1
                            For Each x As Act.Framework.Users.User In Me.Items
                                If x.ID = CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).RecordManagerID Then
                                    Me.SelectedItem = x
                                    Exit For
                                End If
                            Next
                            ' Besides the catch below, this is the only place the write-back
                            ' handler is attached, so it is active only for the Record Manager
                            ' field.
                            AddHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                        Case Else
                            ' A null current record throws inside this Select, and the exception
                            ' is logged below.
                            Me.Enabled = False
                    End Select
                Catch ex As Exception
                    Utilities.LogError.Write(ex, "TextBoxGallanex:RefreshUI")
                    ' If the Record Manager case failed after detaching the handler, this restores
                    ' it so that later user picks still reach the record.
                    If Me.ACTField = "Record Manager" Then AddHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                End Try
                SetVisibleControls()

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "TextBoxGallanex:RefreshUI")
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshUI(sender)

    End Sub
    Private Sub Me_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Writes the chosen user as manager of the record the binding source currently shows;
            ' any failure, such as no current record, is logged and the picked selection stays on
            ' screen.
            CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex).SetRecordManager(CType(Me.SelectedItem, Act.Framework.Users.User))
        Catch ex As Exception
            Utilities.LogError.Write(ex, "set_RecordManager")
        End Try

    End Sub
End Class
End Namespace
