Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Imports Act.Forms.Shared
Imports Act.Framework

Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Shared
Imports Act.Shared.Utilities
Imports Act.UI

Imports Gallanex.Common
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.ImpactControls
Imports Gallanex.Common.GridEx
Namespace CustomControls
    ''' <summary>
    ''' Text box bound to a custom entity field, with a "..." button that fills it from a folder
    ''' browser.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))>
    Public Class FolderPickerGallanex
        Inherits usrTextBoxLinked

#Region "   KNOWN ENTITY GALLANEX CUSTOM IMPACT Properties and commonality"

        'Note about the down stream code when using design code will be disabled when not used
        'within the context of dropping a value object; making 2 properties for the same value behave as one
        'In the case of this ACTField & ACTFieldDescriptor the design to be unified in the entrie subtype
        'value object framework and only initialized when refreshUI us called. this way during deisgn coe developemnt
        'the dirrector or author of the work will not incounter random confuction after something was moved on the design screen

        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property

        Private _HostFramework As Act.Framework.ActFramework
        ''' <summary>
        ''' The Work flower framework object
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                Me._HostFramework = value

                ' Clearing the framework also detaches this control from the binding source's
                ' CurrentItemChanged.
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler CType(_EntityBindingSource, BindingSource).CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' The name of the entity this property runs within
        ''' </summary>
        <Browsable(True), _
         Category("ACT!"), _
         TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return Me._EntityName
            End Get
            Set(ByVal value As String)
                Me._EntityName = value
            End Set
        End Property


        Private _EntityDescriptor As CustomEntityDescriptor
        ''' <summary>
        ''' The current working entity descriptor
        ''' </summary>
        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Entity manager is the Entity record that has 100% of the subentity values want to edit on the form
        ''' so mainly this is only set for editors inside of ACT standard Controls
        ''' Such as the custom tias tab and custom tab on contacts and account or oppertunity records.
        ''' IT should only get set once in most cases, unless you are referening custom object from calss to class (like contact to opportunity and we want to link to a contact custom object)
        ''' THIS MAKES SURE WE ARE ABLE TO UPDATE when ever we set a value  on a properly set control for the custom field we can bind it to
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Assigning the manager triggers a refresh that binds the control to ACTField.
                _EntityManager = value

                ' For "CONTACT" the refresh runs even when the manager is cleared. That refresh
                ' then throws and logs if ACTField is set. For other entities, clearing the
                ' manager skips the refresh.
                Select Case EntityName
                    Case "CONTACT"
                        RefreshUI(Nothing)
                    Case Else
                        If value Is Nothing Then Return
                        RefreshUI(Nothing)
                End Select
            End Set
        End Property

        Private _EntityBindingSource As BindingSource
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler CType(_EntityBindingSource, BindingSource).CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = Value
                ' The handler is removed before it is added, so assigning the same source twice
                ' still leaves one subscription.
                If Not Value Is Nothing Then
                    RemoveHandler CType(_EntityBindingSource, BindingSource).CurrentItemChanged, AddressOf EntityChanged
                    AddHandler CType(Value, BindingSource).CurrentItemChanged, AddressOf EntityChanged

                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler CType(_EntityBindingSource, BindingSource).CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property


        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws if EntityDescriptor has not been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property


        Private _EntityIcon As Icon
        <Browsable(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property

        Private _EntityBitMap As Bitmap
        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

#End Region


        Friend WithEvents btn As New iButton

#Region "GALLANEX  CONTROL PROPERTY RESET "
        '   NOTE: all the properites that are mirroring UI handed custom additions to the control collection are unmasked here and then nulled/marked invisible to the propertygrid
        '              to make it stand from the others UI elements making it easier to work with and consistent with the behavoiur of what we expect
        '              Imaplct developer is reponsible to override the behiavour with enhancemnet code as required
        Private imgNotEnabled As Bitmap = Nothing

        Private Sub TextBoxFOlderPicker_ButtonClick(sender As Object, e As EventArgs)
            Try
                Using FolderDialog As New FolderBrowserDialog
                ' An empty box opens the dialog at DefaultPath. Otherwise the dialog starts from
                ' the current text.
                If Me.Text = String.Empty Then
                    FolderDialog.SelectedPath = Me.DefaultPath
                Else
                    FolderDialog.SelectedPath = Me.Text
                End If

                If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' A path longer than MaxLength is rejected rather than truncated, and the box
                    ' keeps its previous text.
                    If FolderDialog.SelectedPath.Length > Me.MaxLength = True Then
                        MessageBox.Show("This field does not support more then " & Me.MaxLength().ToString & " characters. Please make the field length larger.", "Folder Picker", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Else
                        Me.Text = FolderDialog.SelectedPath
                    End If
                End If
                End Using

            Catch ex As Exception
                LogError.Write(ex, "TextBoxFolderPicker_ButtonClick")
            End Try
        End Sub

        Private imgNotVisible As Bitmap = Nothing


        Private _ACTFieldType As FieldDataType
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                ' Always reports String, whatever the backing field holds.
                Return FieldDataType.String
            End Get
        End Property

        Private _ACTisRemovable As Boolean = True
        <Category("ACT!"), _
         DefaultValue(True), _
         Browsable(False), _
         Description("Can the end-user remove this control from the form."), _
         TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property


        Private _ACTField As String = String.Empty
        <Category("ACT!"), _
         Browsable(True), _
         Description("Set the ACT! field "), _
         TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value

            End Set
        End Property


        Private _ACTSecurity As String = String.Empty
        <Category("ACT!"), _
         Browsable(True), _
         Description("The users and/or teams which have privileges to this feild"), _
         Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Browsable(False), _
         Description("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Names the property that carries the bound value, so binding reads and writes
                ' Text.
                Return "Text"
            End Get
        End Property

#Region "Control Property Defaults"

        Private _isEnabled As Boolean = True
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value
                ' This only recolours the control and does not change Enabled. Setting False takes
                ' Parent.BackColor, or the inherited default when there is no Parent yet.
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
            Set(value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        Private _tooltip As String = String.Empty
        <Browsable(True), Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property


        Private _defaultPath As String = String.Empty
        <Browsable(True), Category("Custom")> _
        Public Property DefaultPath() As String
            Get
                Return _defaultPath
            End Get
            Set(value As String)
                _defaultPath = value

            End Set
        End Property

#End Region

#End Region

        Public Sub New()

            Me.LinkType = usrTextBoxLinked.LinkTypes.Folder

            btn.Text = "..."
            ' The button is a square two pixels shorter than the control's height at construction.
            ' Resize moves it but never resizes it.
            btn.Size = New Size(Me.Height - 2, Me.Height - 2)

            Me.Controls.Add(btn)
            ' The button sits 3 pixels in from the right edge and one pixel above the top.
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
            btn.Visible = True
            btn.BringToFront()

            If Not Me.DesignMode Then
                AddHandler btn.Click, AddressOf TextBoxFOlderPicker_ButtonClick
            End If

            ' Each control owns its own ErrorProvider. The icon sits to the right of the box and
            ' blinks once per 1000 ms until cleared.
            _ErrorProvider = New ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

        End Sub


        Dim _CustomFieldDescriptor As FieldDescriptor
        Dim _ErrorProvider As ErrorProvider

        Private Sub FolderPickerGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            Try

                ' Required-field checking only happens inside frmSubEntityItemEditGallanex.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    ' The error is cleared first, so a field that is now filled loses the icon.
                    _ErrorProvider.SetError(Me, String.Empty)


                    ' The descriptor is cached after the first lookup that returns non-Nothing. A
                    ' Nothing result is retried on each focus loss.
                    If _CustomFieldDescriptor Is Nothing Then
                        _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                    End If

                    If Not _CustomFieldDescriptor Is Nothing Then
                        ' Whitespace-only text counts as empty, e.g. "   " trims to "" and raises
                        ' the error.
                        If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim() = "" Then
                            _ErrorProvider.SetError(Me, "Field can not be empty.")
                        End If
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try

        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex

            End Try
        End Sub

        ''' <summary>
        ''' Keeps the button pinned to the right edge when the control's width changes.
        ''' </summary>
        Public Sub MyBase_Resize() Handles Me.Resize
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        End Sub

        Private Sub SetVisibleControls()

        End Sub

#Region "ENTITY BINDING SOURCE AND REFRESH"

        ''' <summary>
        ''' Fires on every current-item change of the binding source. It has no effect once the
        ''' descriptor has been resolved.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Resolves the field descriptor for ACTField once. After ACTFieldDescriptor is set, every
        ''' later call returns at the first check, so entity changes do not re-resolve it. Any
        ''' exception is logged with the field alias, not rethrown.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)

            Try
                'Handels when you drop something over top on a form from the designer
                If Me.ACTFieldDescriptor IsNot Nothing Then Return

                ' With no manager, an unbound control (empty ACTField) returns quietly. A bound
                ' one throws, and the catch below only logs it.
                If Me.EntityManager Is Nothing Then
                    If ACTField = String.Empty Then Return
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                Else
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                    If Not Me.ACTFieldDescriptor Is Nothing Then
                        SetAttributes.ck(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                        SetVisibleControls()
                    Else
                        ' An alias that is not found hides and disables the control. Fields whose
                        ' alias starts with "ACTIVITY " or "TBL_ACTIVITY " (trailing space
                        ' included) are left visible and enabled.
                        If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                            Me.Enabled = False
                            Me.Visible = False
                        End If
                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

#End Region

    End Class

End Namespace
