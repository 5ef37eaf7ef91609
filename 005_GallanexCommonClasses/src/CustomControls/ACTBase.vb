' Holds ACT! binding metadata for a custom control as plain stored values: the entity name,
' descriptor, manager, list and binding source, icon and bitmap, field alias, security string,
' spell-check mode and flags. Browsable attributes decide which of these appear in the designer's
' property grid, and the TypeConverter and Editor attributes control how those values are offered
' and edited there. The EntityBindingSource setter is the only place that wires an event, moving
' the CurrentItemChanged subscription from the old source to the new one. The other setters only
' store their values, and nothing in this type reacts to them.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.ComponentModel
Imports System.Drawing.Design

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSpellChecker
Imports System.Drawing

Namespace CustomControls

<ToolBoxBitmap(GetType(System.Windows.Forms.TextBox))>
Public Class ACTBase

#Region "Act! Recurring Entity Properties "
    ''' <summary>
    ''' Name of the property that field binding targets on this object. It is fixed to "Text" and
    ''' hidden from the property grid.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property
    <Browsable(True)>
    <Category("ACT!")>
    <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))>
    Public Property EntityName() As String = String.Empty
    <Browsable(True)>
    Public Property EntityDescriptor() As CustomEntityDescriptor
    ''' <summary>
    ''' The setter only stores the manager. Unlike NumericEditBoxGallanex, assigning a manager here
    ''' does not trigger any field lookup.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If value IsNot Nothing Then

            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning a new source first detaches EntityChanged from the old one, so a replaced source
    ''' no longer calls into this object.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            If _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If value IsNot Nothing Then
                ' Removing before adding keeps the handler attached exactly once, even if the same
                ' source is assigned twice. RemoveHandler on a delegate that isn't attached does
                ' nothing.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Requires EntityDescriptor to be assigned first. While it is Nothing, reading this property
    ''' throws NullReferenceException.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName As String
        Get
            Return EntityDescriptor.DisplayName
        End Get

    End Property
    <Browsable(False)>
    Public Property EntityIcon() As Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property
    Private _EntityIcon As Drawing.Icon
    <Browsable(False)>
    Public Property EntityBitMap() As Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    Private _EntityBitMap As Drawing.Bitmap
#End Region

#Region "Act! Entity Field Properties "

    ''' <summary>
    ''' Field alias picked in the designer. This type stores it as is, without validating it or
    ''' looking it up.
    ''' </summary>
    <Category("ACT!")>
    <Browsable(True)>
    <Description("Set the ACT! field to bind to")>
    <TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    Private _ACTField As String = [String].Empty

    ''' <summary>
    ''' Security text edited through a custom UITypeEditor. This type keeps it as an unparsed
    ''' string.
    ''' </summary>
    <Category("ACT!")>
    <Browsable(True)>
    <Description("The users and/or teams which have privileges to this feild")>
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    Private _ACTSecurity As String = [String].Empty


    ''' <summary>
    ''' Shares its backing field with FieldDescriptor, so both getters return the same descriptor.
    ''' </summary>
    <Browsable(False)>
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor


    ''' <summary>
    ''' DefaultValue matches the field initializer, so the designer treats OnDemand as unchanged and
    ''' does not write it into generated code.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(SpellCheckMode.OnDemand)>
    <Browsable(True)>
    Public Property SpellCheckMode() As SpellCheckMode
        Get
            Return _SpellCheckMode
        End Get
        Set(ByVal value As SpellCheckMode)
            _SpellCheckMode = value
        End Set
    End Property
    Private _SpellCheckMode As SpellCheckMode = SpellCheckMode.OnDemand


    <Browsable(False)>
    <Description("Is this control bindable to an ACT! field ")>
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property
    Private _ACTBindable As Boolean = True

    ''' <summary>
    ''' The string value is converted implicitly to the Boolean field and back. The getter yields
    ''' "True" or "False", and text that VB cannot convert to Boolean throws InvalidCastException.
    ''' </summary>
    <Category("ACT!")>
    <DefaultValue(True)>
    <Browsable(False)>
    <Description("Can the end-user remove this control from the form.")>
    <TypeConverter(GetType(Gallanex.Common.DocEngine.CustomFields.DesignerTypeConverter))>
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    Private _ACTisRemovable As Boolean = True

    ''' <summary>
    ''' Reads the same field as ACTFieldDescriptor, so it gives a second name for the resolved
    ''' descriptor.
    ''' </summary>
    <Browsable(False)>
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)

        End Set
    End Property

#End Region

#Region "Security Properties"

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing


    Private _isEnabled As Boolean = True
    ''' <summary>
    ''' isEnabled, isVisible and Tooltip only store their values. Nothing in this type reads them
    ''' back or repaints.
    ''' </summary>
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value

        End Set
    End Property
    Private _isVisible As Boolean = True
    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value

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
            _tooltip = value

        End Set
    End Property


#End Region


    ''' <summary>
    ''' Attached to CurrentItemChanged by EntityBindingSource. It must keep the EventHandler
    ''' signature for AddHandler and RemoveHandler to match.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


End Class
End Namespace
