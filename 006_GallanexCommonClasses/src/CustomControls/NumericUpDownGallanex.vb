' A NumericUpDown that binds to a custom sub-entity field by alias and gives its value as a whole
' number through ValueInteger. Assigning a non-null EntityManager, or a current-item change on the
' attached BindingSource, runs RefreshUI. RefreshUI resolves ACTField into ACTFieldDescriptor
' once, then either applies that descriptor's attributes or hides the control. When the control
' loses focus inside frmSubEntityItemEditGallanex, it checks the field's AllowEmpty rule and shows
' a blinking error icon if the text is blank.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Act.Shared
Imports Act.Framework
Imports ACT.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Namespace CustomControls

    <System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.NumericUpDown))>
    Public Class NumericUpDownGallanex
        Inherits System.Windows.Forms.NumericUpDown

        ''' <summary>
        ''' Database-level descriptor for the bound field. It is looked up lazily on focus loss and
        ''' reused afterwards, and it is separate from ACTFieldDescriptor, which RefreshUI fills.
        ''' </summary>
        Private _CustomFieldDescriptor As Database.FieldDescriptor

        Private _ErrorProvider As ErrorProvider

        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap

        Private _HostFramework As ActFramework

        Private _ACTField As String = String.Empty

        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(7, Act.Framework.Database.FieldDataType)

        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        ''' <summary>
        ''' These flags are read back by isEnabled, isVisible and Tooltip; setting them changes only
        ''' BackColor and repainting, never the base Enabled or Visible.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String
            Get
                ' Fixed string matching the ValueInteger property name below, so renaming that
                ' property means changing this string too.
                Return "ValueInteger"
            End Get
        End Property
        ''' <summary>
        ''' Declared without a type, so it is Object: the getter returns a boxed Long and the setter
        ''' accepts anything CDec can convert.
        ''' </summary>
        Public Property ValueInteger()
            Get
                ' CLng rounds half to even, so 2.5 gives 2. It covers the whole range up to
                ' Maximum.
                Return CLng(Me.Value)
            End Get
            Set(value)
                ' A database null shows as zero instead of failing the decimal conversion.
                If value Is DBNull.Value Then
                    Me.Value = 0
                Else
                    ' Non-numeric input makes CDec throw InvalidCastException, and a number
                    ' outside Minimum (default 0) to Maximum makes the base Value setter throw
                    ' ArgumentOutOfRangeException; fractions are stored and only rounded when read
                    ' back.
                    Me.Value = CDec(value)
                End If
            End Set
        End Property

        Sub New()
            MyBase.New()
            ' Raises the upper bound from the base default of 100 so large whole numbers are
            ' accepted; Minimum keeps its default.
            Me.Maximum = 4294967296D
            _ErrorProvider = New ErrorProvider
            ' Each control owns its ErrorProvider, whose icon sits right of the box and blinks
            ' once a second while an error text is set.
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End Sub

        Private Sub NumericUpDownGallanex_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
            Try
                ' Validation runs only when the control sits on frmSubEntityItemEditGallanex; on
                ' any other form, losing focus does nothing here.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    _ErrorProvider.SetError(Me, String.Empty)
                    ' Resolved once and cached; if the lookup returns Nothing, no check is made
                    ' now and the lookup is retried on the next focus loss.
                    If _CustomFieldDescriptor Is Nothing Then _CustomFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                    If _CustomFieldDescriptor IsNot Nothing Then
                        ' Checks the typed text rather than Value, so a box the user cleared
                        ' counts as empty.
                        If Not _CustomFieldDescriptor.AllowEmpty And Me.Text.Trim = "" Then
                            _ErrorProvider.SetError(Me, "Field can not be empty.")
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Exceptions are logged and not rethrown, so a failed check does not disturb focus
                ' handling.
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub

        Private Sub SetVisibleControls()

        End Sub

        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the framework also detaches EntityChanged from the binding source,
                ' which stays referenced but no longer triggers RefreshUI.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName As String = String.Empty

        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Setting a manager runs the field lookup at once, so ACTField, HostFramework and
                ' EntityDescriptor should already be set; after a successful lookup, later
                ' assignments have no visible effect because RefreshUI returns early.
                If value IsNot Nothing Then RefreshUI(Nothing)
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value

                If value IsNot Nothing Then
                    ' Removing before adding keeps a single subscription, so each current-item
                    ' change calls RefreshUI once even when the same source is assigned twice.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Reads through EntityDescriptor, so it throws NullReferenceException until that
                ' property is set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)>
        Public Property EntityIcon As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBitMap As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        <CategoryAttribute("ACT!"), _
        BrowsableAttribute(True), _
        DescriptionAttribute("Set the ACT! field to bind to"), TypeConverterAttribute(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <CategoryAttribute("ACT!"),
        BrowsableAttribute(True),
        DescriptionAttribute("The users and/or teams which have privileges to this feild"), EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldType() As Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal Value As Database.FieldDataType)
                _ACTFieldType = Value
            End Set
        End Property

        <Browsable(False)>
        <DescriptionAttribute("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        ''' <summary>
        ''' Alias reading the same field as ACTFieldDescriptor; its setter stores nothing, so assign
        ''' through ACTFieldDescriptor instead.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
            End Set
        End Property

        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value
                If Not value Then
                    ' Disabling blends the box into its container by copying the parent's
                    ' BackColor, which needs Parent to be set.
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
            Set(value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(True), Category("Custom")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property


        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try

        End Sub


        ''' <summary>
        ''' Resolves ACTField through EntityManager, then either hands the descriptor to
        ''' SetAttributes.ei or hides the control; every failure, including the one thrown below, is
        ''' logged here and not raised to the caller.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' Had to add this because form designer's json
                ' code calls this code below ie propery setting
                ' and overwrites the newly set property when the
                ' form is opend on the client side
                If Me.ACTFieldDescriptor IsNot Nothing Then Exit Sub

                If Me.EntityManager Is Nothing Then
                    ' With no manager, an empty ACTField is the normal unbound state and exits
                    ' quietly, while a named field without a manager only produces a log entry
                    ' through the catch below.
                    If Me.ACTField = String.Empty Then Exit Sub Else Throw New System.Exception("Entity Manager name can not be blank: RefreshUI")
                End If

                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, Me.EntityManager)

                If Not (Me.ACTFieldDescriptor Is Nothing) Then
                    Call SetAttributes.ei(Me.HostFramework, Me, ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    Call SetVisibleControls()
                Else
                    ' An unresolved field is disabled and hidden unless its alias starts with
                    ' "ACTIVITY " or "TBL_ACTIVITY ", trailing space included: "ACTIVITY Notes"
                    ' stays shown, but "Notes" or "ACTIVITYNotes" is hidden, and nothing in this
                    ' method shows it again on a later retry.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try
        End Sub

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Every current-item change on the binding source arrives here, but after the first
            ' successful lookup RefreshUI returns immediately.
            Call RefreshUI(sender)
        End Sub

    End Class

End Namespace
