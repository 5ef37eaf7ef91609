' A NumericUpDown bound to a custom sub-entity field. The host supplies framework, entity
' descriptor, binding source and entity manager; RefreshUI then resolves the ACTField alias to a
' field descriptor and applies that field's attributes. RefreshUI runs when EntityManager is
' assigned and whenever the binding source's current item changes, and returns at once once
' ACTFieldDescriptor is set. Binding goes through ValueInteger, which maps the decimal Value to a
' whole number and database nulls to zero. On the sub-entity edit form, losing focus flags an
' empty required field.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO.Path

Imports Act.Framework
Imports Act.Framework.CustomEntities

Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Namespace CustomControls
<ToolboxBitmap(GetType(NumericUpDown))> Public Class NumericUpDownGallanex
    Inherits NumericUpDown


#Region " ACT! Variables "
    ''' <summary>
    ''' Database-level descriptor looked up from ACTFieldDescriptor on the first validation and
    ''' reused afterwards; it is not refreshed if ACTFieldDescriptor later changes.
    ''' </summary>
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private _ErrorProvider As System.Windows.Forms.ErrorProvider
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Its CurrentItemChanged event is what re-runs RefreshUI; the EntityBindingSource and
    ''' HostFramework setters attach and detach that handler.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

    Private _EntityIcon As Icon

    Private _EntityBitMap As Bitmap

    Private _HostFramework As ActFramework

    Private _ACTField As String = String.Empty

    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Starts as Numeric and can be reassigned, unlike the sibling list and link controls whose
    ''' field type is fixed at Text.
    ''' </summary>
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Numeric
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing

    Dim _isEnabled As Boolean = True
    Dim _isVisible As Boolean = True
    Dim _tooltip As String = String.Empty

#End Region


#Region " Binding "

    ''' <summary>
    ''' Points a binder at ValueInteger rather than Value, so bound data passes through its null
    ''' handling and integer conversion.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "ValueInteger"
        End Get
    End Property

    ''' <summary>
    ''' Typed Object so a binder can hand it DBNull or any value Convert.ToDecimal accepts.
    ''' </summary>
    Public Property ValueInteger() As Object
        Get
            ' Convert.ToInt64 rounds a fractional Value half to even, so 2.5 gives 2. It covers
            ' the whole range up to Maximum.
            Return Convert.ToInt64(Value)
        End Get
        Set(ByVal newValue As Object)
            ' A database null shows as 0 rather than keeping the previous value; other input goes
            ' through Convert.ToDecimal, and the Value setter throws ArgumentOutOfRangeException
            ' outside Minimum to Maximum, which by default is 0 to 4294967296.
            If newValue Is DBNull.Value Then
                Value = Decimal.Zero
            Else
                Value = Convert.ToDecimal(newValue)
            End If
        End Set
    End Property

#End Region


#Region " Constructor "
    Public Sub New()

        MyBase.New()

        ' The Decimal parts lo = 0, mid = 1, hi = 0 give 1 × 2^32 = 4294967296, raising the upper
        ' limit far above the inherited 100.
        Me.Maximum = New Decimal(0, 1, 0, False, 0)

        ' Instanitate the component level error provider.
        _ErrorProvider = New System.Windows.Forms.ErrorProvider()
        ' One provider per control, so the icon and message belong to this box alone; the icon
        ' sits to its right and blinks once a second while an error is set.
        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
    End Sub
#End Region

#Region " Event Handlers "

    Private Sub NumericUpDownGallanex_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus
        Try

            ' Validation runs only when the host form is frmSubEntityItemEditGallanex. On any other
            ' form no error is ever shown.
            If TypeOf (FindForm()) Is frmSubEntityItemEditGallanex Then

                ' Clearing first means a message left by an earlier check disappears once the
                ' field has a value.
                _ErrorProvider.SetError(Me, String.Empty)

                If _CustomFieldDescriptor Is Nothing Then
                    ' Resolved lazily because framework and descriptors are assigned after
                    ' construction; a Nothing result skips the check and is retried on the next
                    ' focus loss.
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
                End If

                If _CustomFieldDescriptor IsNot Nothing Then
                    ' And evaluates both sides. Example: on a required field, text of "  " trims
                    ' to empty and gets the message, while "0" passes.
                    If _CustomFieldDescriptor.AllowEmpty = False And _
                        Me.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If


            End If

        Catch ex As Exception
            ' Exceptions are logged rather than rethrown, so a lookup failure does not reach the
            ' user.
            LogError.Write(ex, "DropDownListGallanex_LostFocus")
        End Try
    End Sub

#End Region

#Region " Methods "

    Private Sub SetVisibleControls()

    End Sub

#End Region


#Region " Object Model - Standard "


    ''' <summary>
    ''' Setting Nothing detaches EntityChanged from the stored binding source, so current-item
    ''' changes stop refreshing until EntityBindingSource is assigned again; a non-Nothing value
    ''' attaches nothing.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    <Browsable(True)> _
    <Category("ACT!")>
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor

        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Assigning a manager runs RefreshUI at once, so ACTField, HostFramework and
            ' EntityDescriptor should be set before it.
            _EntityManager = value
            If Not value Is Nothing Then
                RefreshUI(Nothing)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Detaching from the old source before storing the new one, and removing before adding on the
    ''' new one, keeps at most one EntityChanged subscription even if the same source is assigned
    ''' twice.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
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

#End Region


#Region " Object Model - Extended "

    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get

            ' Reads straight through EntityDescriptor, so it throws NullReferenceException until a
            ' descriptor has been set.
            Return EntityDescriptor.DisplayName

        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("Set the ACT! field to bind to")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor

        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType

        End Get
        Set(ByVal Value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = Value
        End Set
    End Property

    <Browsable(False)> _
    <Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    <DefaultValue(True)> _
    <Browsable(False)> _
    <Description("Can the end-user remove this control from the form.")> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    <Category("ACT!")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = CBool(Value)
        End Set
    End Property

    '---------------------------------------------------------------------------------------------
    'Set reference to column field descriptor. Used when dealing with sub-entites like 
    'Secondary when setting the value on user key press.
    '---------------------------------------------------------------------------------------------
    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            ' Reads the same backing field as ACTFieldDescriptor; the setter is empty, so
            ' assigning here changes nothing.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
        End Set
    End Property

    ''' <summary>
    ''' Setting False copies Parent.BackColor, so the control must already have a parent; setting
    ''' True forces white.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                BackColor = Parent.BackColor
            Else
                BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only records the flag and repaints; the inherited Visible property is not changed.
    ''' </summary>
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Invalidate()
        End Set
    End Property

    <Browsable(True)> _
    <Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property

#End Region


#Region " Event Handlers "


    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Does work only until a field descriptor is known. With none and no EntityManager, it returns
    ''' quietly if ACTField is blank and otherwise throws, which the Catch below logs. The alias
    ''' lookup then yields either a descriptor, which SetAttributes.ck applies together with the
    ''' framework, manager and entity descriptor, or Nothing, which disables and hides the control
    ''' unless the alias names an activity field.
    ''' </summary>
    Private Sub RefreshUI(sender As Object)
        Try

            If Not ACTFieldDescriptor Is Nothing Then
                Exit Sub
            End If

            If EntityManager Is Nothing Then
                If ACTField = String.Empty Then
                    Exit Sub
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            End If

            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
            If ACTFieldDescriptor Is Nothing Then
                ' Example: an unresolved "ACTIVITY Regarding" or "TBL_ACTIVITY Notes" stays
                ' usable, while an unresolved "Amount" gets Enabled and Visible set False; the
                ' prefix test is case-sensitive and needs the trailing space.
                If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                    Enabled = False
                    Visible = False
                Else
                    'activity field so we don't disbale nor make invisible
                End If
            Else
                SetAttributes.ck(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                SetVisibleControls()
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' Bound to CurrentItemChanged; after the first successful lookup RefreshUI returns at once, so
    ''' moving between records does not re-apply attributes.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub

#End Region

End Class
End Namespace
