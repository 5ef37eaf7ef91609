' A WinForms label that shows one field of the current item in EntityBindingSource, plus a web
' panel, UnknownControl, that keeps its size and position as CSS style text. Assigning a
' non-Nothing EntityManager runs RefreshUI at once, so EntityBindingSource and ACTField must
' already be set. The first RefreshUI looks up ACTField through the EntityManager and caches the
' result in ACTFieldDescriptor. Outside design mode it also subscribes to CurrentItemChanged, so
' later item changes come back through EntityChanged and only reread the cached field. Any
' exception inside RefreshUI is logged through LogError.Write and not rethrown.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.LookupList
Imports System.Design
Imports Gallanex.Common.Utilities


Namespace CustomControlsWeb

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelDataGallanex
    Inherits System.Windows.Forms.Label
#Region " Property Variables "
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _HostFramework As ActFramework

    Private _tooltip As String = String.Empty
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Cached field descriptor. While it is Nothing, each RefreshUI retries the lookup from
    ''' ACTField; once it is set, RefreshUI skips both the lookup and the hide/disable logic.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Only stored and returned through ACTFieldType; RefreshUI reads values without consulting it.
    ''' </summary>
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
#End Region
#Region "Public Properties"
    <CategoryAttribute("ACT!"), BrowsableAttribute(True)> _
Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal Value As String)
            ' Invalidate asks for a repaint, but the tooltip text is not drawn anywhere in this
            ' class.
            Me._tooltip = Value
            Me.Invalidate()
        End Set
    End Property
    <BrowsableAttribute(False)> _
Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As Act.Framework.ActFramework)
            _HostFramework = Value
        End Set
    End Property
    <BrowsableAttribute(False), _
   TypeConverterAttribute(GetType(CustomControls.ACTTableTypeConverterWithEntity))> _
    <CategoryAttribute("ACT!")> _
Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    <BrowsableAttribute(True)> _
Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            Me._EntityDescriptor = Value
        End Set
    End Property
    <BrowsableAttribute(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
        End Set
    End Property
    <BrowsableAttribute(False)> _
Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            ' Assigning Nothing only clears the field. A real manager triggers an immediate
            ' refresh, which needs EntityBindingSource set first, or the value read throws and is
            ' logged.
            If Value IsNot Nothing Then
                Me.RefreshUI(Nothing)
            End If
        End Set
    End Property
    <BrowsableAttribute(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property
    <BrowsableAttribute(False)> _
Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws NullReferenceException when EntityDescriptor has not been assigned.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property
    <BrowsableAttribute(False)> _
Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return Me._EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            Me._EntityIcon = Value
        End Set
    End Property
    <BrowsableAttribute(False)> _
Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            Me._EntityBitMap = Value
        End Set
    End Property
    '/////////////////////////////////////////////////////////////////////////////////////
    '
    '  ACT! Properties
    '
    '/////////////////////////////////////////////////////////////////////////////////////
    <BrowsableAttribute(True), _
   TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList)), _
      CategoryAttribute("ACT!"), _
      DescriptionAttribute("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            ' Changing the field after a descriptor is cached has no effect, because RefreshUI
            ' only looks the field up while ACTFieldDescriptor is Nothing.
            _ACTField = Value
        End Set
    End Property
    <BrowsableAttribute(True), _
 DescriptionAttribute("The users and/or teams which have privileges to this feild"), _
 Category("ACT!"), _
 EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            ' Kept as plain text; nothing in this class checks it against users or teams.
            _ACTSecurity = Value
        End Set
    End Property
    <BrowsableAttribute(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get

        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property
    <BrowsableAttribute(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get

        Set(ByVal Value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the same backing field as ACTFieldDescriptor, but its setter does nothing, so
    ''' assignments must go through ACTFieldDescriptor.
    ''' </summary>
    <BrowsableAttribute(False)> _
Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property
    <CategoryAttribute("ACT!"), _
        DescriptionAttribute("Is this control bindable to an ACT! field "), _
BrowsableAttribute(False)> _
Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get

        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property
    <BrowsableAttribute(False), _
       CategoryAttribute("ACT!"), _
       TypeConverterAttribute(GetType(CustomControls.DesignerTypeConverter)), _
       DescriptionAttribute("Can the end-user remove this control from the form."), _
    DefaultValueAttribute(True)> _
        Public Property ACTisRemovable() As String
              Get
                  ' Exposes the Boolean as text, so the getter returns "True" or "False".
                  Return CStr(_ACTisRemovable)
          End Get

        Set(ByVal Value As String)
            ' CBool accepts "True"/"False" in any case; text such as "yes" throws
            ' InvalidCastException.
            _ACTisRemovable = CBool(Value)
        End Set
    End Property
#End Region
#Region " Constuctors "
    Public Sub New()
        ' Transparent so the parent's background shows behind the text.
        Me.BackColor = Color.Transparent
    End Sub
#End Region
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Handler for EntityBindingSource.CurrentItemChanged, attached in RefreshUI; each change
        ' of the current item re-runs the refresh.
        Call RefreshUI(sender)
    End Sub
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' Fast path once the descriptor is cached. If Current is Nothing, Text keeps its
            ' previous value rather than being cleared.
            If Me.ACTFieldDescriptor Is Nothing = False Then
                If Me.EntityBindingSource.Current Is Nothing = False Then
                    ' A descriptor that is not a MutableEntityFieldDescriptor makes the cast
                    ' throw; the Catch below logs it and the label keeps its old text.
                    Me.Text = CStr(CType(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current))
                    Me.Enabled = True
                End If
            Else
                If Me.DesignMode = False Then
                    If Me.EntityBindingSource Is Nothing = False Then
                        ' Removing before adding keeps a single subscription even when this branch
                        ' runs again, for example when EntityManager is reassigned before a
                        ' descriptor is found.
                        RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                        AddHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
                If Me.EntityManager Is Nothing Then
                    ' Caught by the Catch below, so callers never see it; it only reaches the log.
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                End If
                ' On success the descriptor is cached, and every later call takes the fast path
                ' above.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Me.ACTField, Me.EntityManager)
                If Me.ACTFieldDescriptor Is Nothing = False Then
                    ' Unlike the fast path, Current is not checked here, and a missing
                    ' EntityBindingSource throws NullReferenceException that is logged.
                    Me.Text = CStr(CType(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current))
                Else
                    ' An unresolved field hides and disables the label unless its name starts with
                    ' "ACTIVITY " or "TBL_ACTIVITY " (trailing space included). "ACTIVITY
                    ' Regarding" stays visible with its current text; "Company Name" left
                    ' unresolved is hidden.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not _
                       Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LabelGallanex:RefreshUI")
        End Try
    End Sub
End Class
''' <summary>
''' Web panel with a fuchsia background whose Size and Location are "x, y" strings kept in its CSS
''' Style collection instead of typed units.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Web.UI.WebControls.TextBox))> _
Public Class UnknownControl
    Inherits System.Web.UI.WebControls.Panel
    Public Sub New()
        Me.BackColor = Drawing.Color.Fuchsia
    End Sub
    <BrowsableAttribute(False)> _
    Public Property Size() As String
        Get
            ' Missing style entries concatenate as empty text, so an unset control returns ", ".
            Return Me.Style("Width") & ", " & Me.Style("Height")
        End Get
        Set(ByVal Value As String)
            ' Input is "width, height". The text before the first comma becomes Width, the text
            ' after it becomes Height, and each gets "px". For example, "120, 40" sets Width to
            ' "120px" and Height to "40px", and the getter then returns "120px, 40px". Without a
            ' comma, Height is set first and the Width line then throws
            ' ArgumentOutOfRangeException.
            Value = Value.Replace("px", "")
            Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
            Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")) & "px"
        End Set
    End Property
    <BrowsableAttribute(False)> _
    Public Property Location() As String
        Get
            Return Me.Style("Left") & ", " & Me.Style("Top")
        End Get
        Set(ByVal Value As String)
            ' Same "left, top" parsing as Size, but "px" is not stripped first. For "15, 30", Top
            ' becomes "30px" and Left "15px"; without a comma, Top is written and the Left line
            ' then throws.
            Me.Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
            Me.Style("Left") = Value.Substring(0, Value.IndexOf(",")) & "px"
        End Set
    End Property
End Class
End Namespace
