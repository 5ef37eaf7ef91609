' Holds the design-time and runtime settings for a control bound to an ACT! custom sub-entity
' field: the entity name and descriptor, manager, list and binding source, the field name and
' descriptor, a security string, a spell-check mode and several flags. Most members only read and
' write a backing field. The Browsable and Category attributes decide which members the property
' grid shows, under "ACT!" or "Custom". Type converters supply pick lists for EntityName and
' ACTField, and myFormPropertyEditor opens a modal dialog for ACTSecurity. Beyond storage,
' EntityBindingSource moves the EntityChanged subscription between sources, and EntityDisplayName
' reads through EntityDescriptor.
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports Act.Framework
Imports System.Windows.Forms

Namespace CustomControls
<ToolboxBitmap(GetType(TextBox))> _
Public Class ACTBase

#Region "Properties"

#Region "Entity"



#Region "ACTPropertyName"


    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' Stored as given and not checked against any entity; the type converter only offers the
    ''' candidate names in the grid.
    ''' </summary>
    <CategoryAttribute("ACT!"), BrowsableAttribute(True)> _
   <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    ''' <summary>
    ''' Shown in the grid without a category; EntityDisplayName reads its DisplayName.
    ''' </summary>
    <BrowsableAttribute(True)> _
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property

    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Nothing is also accepted and stored.
    ''' </summary>
    <BrowsableAttribute(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            If _EntityManager Is Nothing Then
                Exit Property
            Else

            End If
        End Set
    End Property


    Private _EntityBindingSource As BindingSource
    ''' <summary>
    ''' Keeps EntityChanged attached to CurrentItemChanged of the current source only.
    ''' </summary>
    <BrowsableAttribute(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' Detaches from the old source so it stops calling EntityChanged once it is replaced.
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = Value
            If Not Value Is Nothing Then
                ' Removing before adding leaves exactly one subscription when the same source is
                ' assigned twice, rather than two calls per change.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property


    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <BrowsableAttribute(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads through EntityDescriptor, so a NullReferenceException is thrown if no descriptor has
    ''' been set.
    ''' </summary>
    <BrowsableAttribute(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property
    Private _EntityIcon As Icon
    <BrowsableAttribute(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As Icon)
            _EntityIcon = Value
        End Set
    End Property

    Private _EntityBitMap As Bitmap
    <BrowsableAttribute(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

#End Region

#End Region
#Region "Fields"
#Region "Edit ACT! field"

    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' A free string; the type converter only supplies the field list shown in the grid.
    ''' </summary>
    <Browsable(True), Category("ACT!"), Description("Set the ACT! field to bind to"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
     Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property
    'Security list
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Edited through myFormPropertyEditor, whose modal dialog returns the text that replaces this
    ''' value.
    ''' </summary>
    <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
     Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    <BrowsableAttribute(False)> _
     Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property
    ''' <summary>
    ''' Matching DefaultValue lets the designer skip serializing AsYouType and show it as unchanged.
    ''' </summary>
    Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
    <DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), Browsable(True), Category("Custom")> _
    Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
        Get
            Return _SpellCheckMode
        End Get
        Set(ByVal Value As DevExpress.XtraSpellChecker.SpellCheckMode)
            _SpellCheckMode = Value
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <Description("Is this control bindable to an ACT! field "), Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    Private _ACTisRemovable As Boolean = True
    ''' <summary>
    ''' Exposes a Boolean field as String: the getter yields "True" or "False", and the setter
    ''' converts text to Boolean, throwing on strings such as "yes".
    ''' </summary>
    <DefaultValue(True), Category("ACT!"), Description("Can the end-user remove this control from the form."), Browsable(False), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
      Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = Value
        End Set
    End Property


    ''' <summary>
    ''' Reads the same field as ACTFieldDescriptor, but the setter discards its value; assign
    ''' through ACTFieldDescriptor.
    ''' </summary>
    <BrowsableAttribute(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

        End Set
    End Property


    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Private _isEnabled As Boolean = True
    ''' <summary>
    ''' Only stored; nothing in this class reads it or changes the control's Enabled state.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
        End Set
    End Property

    Private _isVisible As Boolean = True
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal Value As Boolean)
            Me._isVisible = Value
        End Set
    End Property

    Private _tooltip As String = String.Empty

    <Browsable(True), Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value
        End Set
    End Property

#End Region

#End Region
#End Region
    ''' <summary>
    ''' Has no field or setter and returns "Text" in every case.
    ''' </summary>
    <Browsable(False)> ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property
#Region "Events"
    ''' <summary>
    ''' Receives CurrentItemChanged from whichever source EntityBindingSource currently holds.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


#End Region




End Class
End Namespace
