' A numeric edit box bound to one field of a custom sub-entity, with the field named by the alias
' in ACTField. RefreshUI looks up that field's descriptor through EntityManager, passes it to
' SetAttributes.bi, and sets the numeric ValueType from the field's data type. When no descriptor
' is found, the box is hidden and disabled unless the field is an activity field. RefreshUI runs
' when a non-null EntityManager is assigned and when EntityBindingSource reports a new current
' item, but once a descriptor has been stored later calls return at once. ACTField and
' HostFramework should therefore be set before EntityManager.
Imports System.ComponentModel
Imports Act.Framework.CustomEntities
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.UI
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports System.Reflection
Imports Act.Framework.Database

Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxNumericGallanex
    Inherits Janus.Windows.GridEX.EditControls.NumericEditBox


    ''' <summary>
    ''' Names Value, the property that holds the number being edited.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Value"
        End Get
    End Property

    ''' <summary>
    ''' Resets every backing field to its default, so ACTBindable and ACTisRemovable start out True.
    ''' </summary>
    Sub New()
        MyBase.New()
        _EntityName = String.Empty
        _ACTField = String.Empty
        _ACTFieldType = FieldDataType.String
        _ACTBindable = True
        _ACTisRemovable = True
        _ACTSecurity = String.Empty
        imgNotEnabled = Nothing
        imgNotVisible = Nothing
        _isEnabled = True
        _isVisible = True
        _tooltip = String.Empty


        ' Int32 is the starting type until RefreshUI finds a currency or decimal field.
        Me.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32

        ' The marker bitmaps are loaded from embedded resources and custom painting is switched on
        ' only when DesignMode reports true. At run time the images stay Nothing and MyPaint is
        ' not attached.
        If Me.DesignMode Then
            imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
            ' Fuchsia is the key colour in both bitmaps, so those pixels drop out when the bitmaps
            ' are drawn.
            imgNotEnabled.MakeTransparent(Color.Fuchsia)
            imgNotVisible.MakeTransparent(Color.Fuchsia)
            Me.SetStyle(ControlStyles.UserPaint, True)
            AddHandler Me.Paint, AddressOf MyPaint
        End If

    End Sub

    'ACT! properties


    Private Sub SetVisibleControls()


    End Sub

    Private _HostFramework As ActFramework
    <Browsable(False)> Public Property HostFramework() As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As ActFramework)
            Me._HostFramework = value
        End Set
    End Property
    'EntityName
    Private _EntityName As String
    <Category("ACT!"), _
     Browsable(True), _
         TypeConverter(GetType(Gallanex.Common.Classes.ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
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
    'EntityManager
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' A non-null manager triggers a refresh right away. If ACTField is not set by then,
            ' the descriptor lookup runs with an empty alias.
            _EntityManager = value
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property
    'EntityBindingSource
    Private _EntityBindingSource As BindingSource
    <Browsable(False)> Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' The old source is unhooked before the new one is hooked, so repeated assignment
            ' never leaves duplicate handlers behind.
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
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
    'ACTField
    Private _ACTField As String
    ''' <summary>
    ''' The field alias that RefreshUI resolves. The alias is not looked up again after a descriptor
    ''' has been found, so changing it later has no effect.
    ''' </summary>
    <Browsable(True), _
    Category("ACT!"), _
    Description("Set the ACT! field to bind to"), _
    TypeConverter(GetType(Gallanex.Common.Classes.ACTCustomTableFieldList))> Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property


    Private _ACTSecurity As String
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

    'ACTFieldDescriptor
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    <Browsable(False)> Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property
    'ACTFieldType
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    <Browsable(False)> Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property
    'ACTBindable
    Private _ACTBindable As Boolean
    ''' <summary>
    ''' Settable here and True by default from the constructor.
    ''' </summary>
    <Browsable(False), _
     Category("ACT!"), _
     Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property


    Private _ACTisRemovable As Boolean
    <Browsable(False), _
    Category("ACT!"), _
    Description("Can the end-user remove this control from the form."), _
    DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter))> Public Property ACTisRemovable() As String
        Get
            ' The Boolean field is exposed as a String, so VB converts it both ways. Assigning
            ' text that is not a Boolean throws an InvalidCastException.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the same descriptor as ACTFieldDescriptor, and assignments through this property are
    ''' ignored.
    ''' </summary>
    <Browsable(False)> Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
        End Set
    End Property

    'MyProperties
    Private imgNotEnabled As Bitmap
    Private imgNotVisible As Bitmap
    Private _isEnabled As Boolean
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)

            _isEnabled = value
            ' Setting this to False needs a parent control, because the parent's back colour is
            ' read directly. Enabled itself is left unchanged.
            If value = False Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property
    Private _isVisible As Boolean
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' This only stores the flag and repaints, and Visible is not changed.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    'MyProperties
    Private _tooltip As String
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


    ''' <summary>
    ''' Selects the whole number on entry, so typing replaces it instead of inserting into it.
    ''' </summary>
    Protected Sub MyBase_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        MyBase.SelectAll()
    End Sub

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Attached only in design mode, where the images exist. Each disabled marker is drawn
        ' flush with the bottom-right of the clip rectangle.
        If Me.Enabled = False Then e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)

        If Me.Enabled = False Then e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)


    End Sub


    Private Sub Me_Changed() Handles Me.TextChanged
        Try
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Failures are logged with the field alias and are not rethrown, so a misconfigured box simply
    ''' stays in its previous state.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try


            ' The descriptor is resolved once and then cached. Every later record change returns
            ' here without recomputing anything.
            If Not ACTFieldDescriptor Is Nothing Then Return


            ' Caught below and logged, so the box stays enabled and visible.
            If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")


            'here to grab our fielddescriptor based on the active entity
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, Me.EntityManager)

            ' A lookup that returns Nothing is not cached, so the next record change tries the
            ' lookup again.
            If Not ACTFieldDescriptor Is Nothing Then
                'now we have the descriptor we can set the attributes/security 
                SetAttributes.bi(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager)

                ' Currency and Decimal fields both use Decimal, so an amount such as 12.50 keeps
                ' its fraction, while Integer fields use Int32. Any other field type keeps the
                ' current ValueType.
                Select Case ACTFieldDescriptor.ACTFieldType
                    Case FieldDataType.Currency
                        Me.ValueType = Janus.Windows.GridEX.NumericEditValueType.Decimal
                    Case FieldDataType.Integer
                        Me.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
                    Case FieldDataType.Decimal
                        Me.ValueType = Janus.Windows.GridEX.NumericEditValueType.Decimal
                End Select

                SetVisibleControls()

            Else

                ' Hides and disables the box only for aliases that are not activity fields. For
                ' example, "ACTIVITY Duration" stays shown, while an unknown "Budget" is hidden.
                ' Because And evaluates both sides, an ACTField of Nothing throws here and is
                ' logged.
                If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                    Me.Enabled = False
                    Me.Visible = False
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try

    End Sub

    ''' <summary>
    ''' Forwards CurrentItemChanged, but after a descriptor has been found this call does nothing.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

        RefreshUI(sender)

    End Sub


End Class
End Namespace
