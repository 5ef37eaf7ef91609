' Stores the settings that bind a control to one field of a custom entity in the ACT! framework.
' These settings are the entity name and descriptor, its manager and list, a binding source, the
' field name and descriptor, security text, enabled and visible flags, and a tooltip. Most
' properties simply read and write a private field, and designer attributes decide which ones the
' property grid shows under the ACT! category and which converter or editor it uses. The
' EntityBindingSource setter also moves the CurrentItemChanged subscription to the new source, and
' ACTisRemovable exposes a Boolean as a String.
Imports System.ComponentModel
Imports Act.Framework.CustomEntities

Namespace CustomControls

    ''' <summary>
    ''' The toolbox shows this class with the standard TextBox image.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))> _
    Public Class ACTBase

#Region " Member Variables "

        ''' <summary>
        ''' Starts empty, not Nothing, so it is an empty string until the designer or code sets it.
        ''' </summary>
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        ''' <summary>
        ''' The name of the bound field, which is chosen in the designer through the
        ''' ACTCustomTableFieldList converter on ACTField.
        ''' </summary>
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTBindable As Boolean = True
        ''' <summary>
        ''' Kept as a Boolean but read and written as a String through ACTisRemovable.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

#End Region

#Region " Properties "

        ''' <summary>
        ''' Always returns the fixed name "Text", and it is hidden from the property grid.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Shown in the ACT! category, with ACTTableTypeConverterWithEntity handling how the value
        ''' is shown and converted in the grid.
        ''' </summary>
        <Browsable(True), _
         TypeConverter(GetType(ACTTableTypeConverterWithEntity)), _
         Category("ACT!")> _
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
                _EntityManager = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detaches EntityChanged from the old source before replacing it, so the old
                ' source stops calling into this object.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    ' Removing before adding leaves exactly one subscription on the new source,
                    ' even when the same source is assigned twice.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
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

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads through EntityDescriptor, so EntityDescriptor must be set before this is
                ' read or a NullReferenceException follows.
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

        <Browsable(True), _
         Category("ACT!"), _
         Description("Set the ACT! field to bind to"), _
         TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Edited in the designer through the custom form editor set by the Editor attribute.
        ''' </summary>
        <Description("The users and/or teams which have privileges to this feild"), _
         Browsable(True), _
         Category("ACT!"), _
         Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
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
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False), _
         Category("ACT!"), _
         Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Converted with CStr and CBool, so a stored True reads back as "True". A string that
        ''' CBool cannot parse throws InvalidCastException.
        ''' </summary>
        <Category("ACT!"), _
         DefaultValue(True), _
         Browsable(False), _
         TypeConverter(GetType(DesignerTypeConverter)), _
         Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the same field as ACTFieldDescriptor, but the setter discards its
        ''' value, so assign through ACTFieldDescriptor instead.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        ''' <summary>
        ''' Only stored here. Within this class nothing reads these flags, and they are separate
        ''' from any control's Enabled and Visible.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property

        <Browsable(True), _
         Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

#End Region

#Region " Methods "

        Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        End Sub

        ''' <summary>
        ''' Called whenever the current item of EntityBindingSource changes, as subscribed in that
        ''' property's setter; its body is empty.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        End Sub

#End Region

    End Class

End Namespace
