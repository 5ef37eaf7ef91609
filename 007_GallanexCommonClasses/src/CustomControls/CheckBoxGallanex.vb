' Checkbox that binds its Checked value to a field of a custom entity, holding the entity name,
' descriptor, binding source, manager and list through the component interface. The field
' descriptor is looked up lazily in RefreshUI. RefreshUI runs when a non-null EntityManager is
' assigned and whenever the binding source's current item changes. ACTField and HostFramework
' therefore need to be set before EntityManager. Once a descriptor is found, later refreshes
' return at once; if none is found, the control hides itself unless the field belongs to the
' activity tables. Design-mode marker painting works as in the month calendar control.
Option Strict On
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Database


Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(CheckBox))> _
Public Class CheckBoxGallanex
    Inherits CheckBox
    Implements iACTComponentInterface

    <Browsable(False)> _
     Public ReadOnly Property ACTPropertyName() As String
        Get
            ' Checked is the property whose value maps to the bound field.
            Return "Checked"
        End Get
    End Property

#Region " Gallanex Custom Controls"
#Region " Implemented Interfaces "

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap

    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Starts as the date type; only the ACTFieldType setter changes it.
    ''' </summary>
    Private _ACTFieldType As FieldDataType = FieldDataType.ddDate
    Private _ACTBindable As [Boolean] = True
    ''' <summary>
    ''' Backing flag for the string-typed ACTisRemovable property.
    ''' </summary>
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    Private _HostFramework As ActFramework

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As [Boolean] = True
    Private _isVisible As [Boolean] = True
    Private _tooltip As String = String.Empty
    Private _IsReadOnly As Boolean = False


#End Region

#Region "General Properties"
    <Browsable(True)> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    <Category("ACT!")> _
    Public Property EntityName() As String Implements iACTComponentInterface.EntityName
        Get
            Return _EntityName
        End Get
        Set(value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor Implements iACTComponentInterface.EntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex) Implements iACTComponentInterface.EntityManager
        Get
            Return _EntityManager
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning a manager starts the field lookup immediately; assigning Nothing only
            ' clears the reference and triggers nothing.
            If value IsNot Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource Implements iACTComponentInterface.EntityBindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(value As BindingSource)
            _EntityBindingSource = value
            If value IsNot Nothing Then
                ' Removing first keeps the handler attached just once when the same source is
                ' assigned again; RemoveHandler on a handler that is not attached does nothing.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex) Implements iACTComponentInterface.EntityList
        Get
            Return _EntityList
        End Get
        Set(value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String Implements iACTComponentInterface.EntityDisplayName
        Get
            ' Reads through EntityDescriptor, so using this before a descriptor is assigned raises
            ' NullReferenceException.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
         Public Property EntityIcon() As System.Drawing.Icon Implements iACTComponentInterface.EntityIcon
        Get
            Return _EntityIcon
        End Get
        Set(value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
         Public Property EntityBitMap() As System.Drawing.Bitmap Implements iACTComponentInterface.EntityBitMap
        Get
            Return _EntityBitMap
        End Get
        Set(value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework Implements iACTComponentInterface.HostFramework
        Get
            Return _HostFramework
        End Get
        Set(value As ActFramework)
            _HostFramework = value
        End Set
    End Property

#End Region

#Region " ACT! Properties "
    <Browsable(True)> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    <Category("ACT!")> _
    <System.ComponentModel.Description("Set the ACT! field to bind to")> _
    Public Property ACTField() As String Implements iACTComponentInterface.ACTField
        Get
            Return _ACTField
        End Get
        Set(value As String)
            _ACTField = value
        End Set
    End Property
    <Category("ACT!")> _
     <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String Implements iACTComponentInterface.ACTSecurity
        Get
            Return _ACTSecurity
        End Get
        Set(value As String)
            _ACTSecurity = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor Implements iACTComponentInterface.ACTFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ACTFieldType() As FieldDataType Implements iACTComponentInterface.ACTFieldType
        Get
            Return _ACTFieldType
        End Get
        Set(value As FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    <Browsable(False)> _
    <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As [Boolean] Implements iACTComponentInterface.ACTBindable
        Get
            Return _ACTBindable
        End Get
        Set(value As [Boolean])
            _ACTBindable = value
        End Set
    End Property
    ''' <summary>
    ''' The getter gives "True" or "False" via CStr; the setter parses with CBool, so unrecognised
    ''' text throws InvalidCastException and leaves the flag unchanged.
    ''' </summary>
    <TypeConverter(GetType(DesignerTypeConverter))> _
    <Category("ACT!")> _
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <Browsable(False)> _
    <DefaultValue(True)> _
    Public Property ACTisRemovable() As String Implements iACTComponentInterface.ACTisRemovable
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the same descriptor as ACTFieldDescriptor; assigning to it leaves that descriptor
    ''' unchanged.
    ''' </summary>
    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(value As CustomEntityFieldDescriptor)
            'READ ONLY
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <System.ComponentModel.Description("Is this control read-Only")> _
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(value As Boolean)
            ' Setting true disables the box and turns off AutoCheck, so clicks cannot toggle
            ' Checked. Setting false enables it again, even if RefreshUI had disabled it.
            _IsReadOnly = value
            Me.Enabled = Not (value)
            Me.AutoCheck = Not (value)
        End Set
    End Property

#End Region

#Region "IsEnabled"
    <Browsable(False)> _
    Public Property isEnabled As [Boolean]
        Get
            Return _isEnabled
        End Get
        Set(value As [Boolean])
            _isEnabled = value
            If value = False Then
                ' Takes Parent.BackColor, or the inherited default when there is no Parent yet.
                If Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Parent.BackColor
            Else
                ' An enabled control is always painted on white, whatever its parent's colour.
                Me.BackColor = System.Drawing.Color.White
            End If
           
            ' Repaints so that any markers are redrawn.
            Invalidate()
        End Set
    End Property
#End Region
#Region "isVisable"
    <Browsable(False)> _
         Public Property isVisible As [Boolean]
        Get
            Return _isVisible
        End Get
        Set(value As [Boolean])
            _isVisible = value
            ' Only the stored flag changes and a repaint follows; the base Visible property is
            ' untouched.
            Invalidate()

        End Set
    End Property
#End Region
#Region "Tooltip"
    <Browsable(True)> _
    <Category("Custom")> _
    Public Property Tooltip As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property
#End Region


#Region "properties"

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Marker images and the Paint hook exist only in the design-mode branch; the width and
    ''' transparent background below apply in every case.
    ''' </summary>
    Public Sub New()

        If Me.DesignMode = True Then
            imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))

            imgNotEnabled.MakeTransparent(Color.Fuchsia)
            imgNotVisible.MakeTransparent(Color.Fuchsia)

            Me.SetStyle(ControlStyles.UserPaint, True)
            AddHandler Me.Paint, AddressOf MyPaint
        End If
        ' Default width in pixels, which callers or the designer may override later.
        Me.Width = 140
        Me.BackColor = Color.Transparent
    End Sub
#End Region

#Region "Extended Paint Routine to put images"

    Private Sub SetVisibleControls()
    End Sub

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Both markers depend on the base Enabled property, so a disabled control gets both, with
        ' the blue one drawn last over the red at the same corner.
        If Me.Enabled = False Then
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If
        If Me.Enabled = False Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If

    End Sub
#End Region

#Region "Event Handlers"
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


#End Region

#Region "data refresh"

    ''' <summary>
    ''' Resolves and applies the field binding once. The manager must be present, the descriptor
    ''' comes from the ACTField alias, and any failure is logged rather than thrown, so callers such
    ''' as the manager setter never see an exception.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try

            ' After a successful lookup, every later current-item change returns here. Changing
            ' ACTField afterwards has no effect unless ACTFieldDescriptor is first set back to
            ' Nothing.
            If ACTFieldDescriptor IsNot Nothing Then
                Exit Sub
            End If
            If EntityManager Is Nothing Then
                ' This throw is caught by the handler below and only logged.
                Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            End If
            ' The lookup uses ACTField as the field alias within the assigned manager.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
            If ACTFieldDescriptor IsNot Nothing Then
                SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
                SetVisibleControls()
            Else
                ' Fields named with the "ACTIVITY " or "TBL_ACTIVITY " prefixes, including the
                ' trailing space, stay shown when unresolved. For example, "ACTIVITY Regarding"
                ' stays visible, while an unresolved "Priority", or an empty ACTField, hides and
                ' disables the box.
                If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            ' The field name is added to the log entry so a failed binding can be traced to its
            ' control.
            Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
        End Try

    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs on every current-item change of the binding source; RefreshUI does not use the
        ' sender.
        RefreshUI(sender)

    End Sub
#End Region
#End Region
End Class
End Namespace
