Namespace CustomControls
Partial Class CalendarComboGallanex
    Inherits Gallanex.Common.Classes.CustomControls.DateTimePickerGallanex

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'CalendarComboGallanex
        '
        Me.Name = "CalendarComboGallanex"
        Me.Size = New System.Drawing.Size(89, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

        Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

    End Sub

End Class


<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class TimePicker
    Inherits DateTimePickerGallanex

    Private Sub InitializeComponent()
        Me.ShowOnlyTime = True
        Me.ShowTime = True
    End Sub


End Class

<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> _
Public Class CalendarCombo
    Inherits DateTimePickerGallanex

End Class


<System.Drawing.ToolboxBitmap(GetType(MonthCalendar))> _
Public Class CalendarMonthGallanex
    Inherits MonthCalendar

    Private _ACTField As String = String.Empty
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType As Act.Framework.Database.FieldDataType
        Get
            Return Act.Framework.Database.FieldDataType.Character
        End Get
    End Property

    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType

    Private _ACTSecurity As String = String.Empty

    Private _EntityName As String = String.Empty

    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing

    Sub New()
    End Sub
    Private Sub Me_DateChanged() Handles Me.DateChanged

        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    '##############################################################################################################
    '    Appearance Section - Property Overrides
    '##############################################################################################################

    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.DesignerTypeConverter)) _
    , System.ComponentModel.DefaultValueAttribute(True) _
    , System.ComponentModel.Browsable(False) _
    , System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Set the ACT! field ")> _
    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.ACTCustomTableFieldList))> _
    Public Property [ACTField]() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    <ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)) _
    , System.ComponentModel.Browsable(True) _
    , System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.ACTTableTypeConverterWithEntity))> _
      <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property EntityName As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False) _
    , System.ComponentModel.Description("Is this Bindable ")> Public Property [ACTBindable]() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName As Object
        Get
            Return "SelectionStart"
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property [isEnabled]() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If (value = False) Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = System.Drawing.Color.White
            End If


            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property [isVisible]() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Overloads Property [Tooltip]() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

End Class

<System.Drawing.ToolboxBitmap(GetType(CheckBox))> _
Public Class CheckBoxGallanex
    Inherits CheckBox

    Sub New()

        Me.Width = 140
        Me.BackColor = Color.Transparent
    End Sub

    Private Sub SetVisibleControls()
    End Sub

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As System.Windows.Forms.BindingSource

    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap

    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    Private _HostFramework As Act.Framework.ActFramework

    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

    '##############################################################################################################
    '    Appearance Section - Property Overrides
    '##############################################################################################################

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName As String
        Get
            Return "Checked"
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
  <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.ACTTableTypeConverterWithEntity))> _
  <System.ComponentModel.Category("ACT!")> _
    Public Property EntityName As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property


    '####################################################################################
    '          INPUT Objects 
    '####################################################################################
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If value IsNot Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal bs As System.Windows.Forms.BindingSource)
            If _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = bs

            If bs IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(lst As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = lst
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
     Public ReadOnly Property EntityDisplayName As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ico As System.Drawing.Icon)
            _EntityIcon = ico
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(bmp As System.Drawing.Bitmap)
            _EntityBitMap = bmp
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
       Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    '################################################################################################################
    '    Custom ACT Controls Properties
    '################################################################################################################
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList)) _
   , System.ComponentModel.Browsable(True) _
   , System.ComponentModel.Description("Set the ACT! field to bind to")> _
    Public Property [ACTField]() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)) _
    , System.ComponentModel.Browsable(True) _
    , System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property


    <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property [ACTBindable]() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property


    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.DesignerTypeConverter)) _
            , System.ComponentModel.DefaultValueAttribute(True) _
            , System.ComponentModel.Browsable(False) _
            , System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property


    <System.ComponentModel.Category("ACT!")> _
 <System.ComponentModel.Browsable(True)> _
 <System.ComponentModel.Description("Is this control read-Only")> _
 Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
            Me.Enabled = Not value
            Me.AutoCheck = Not value
        End Set
    End Property
    Private _IsReadOnly As Boolean = False

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property AutoCheck As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property [isEnabled]() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If (value = False) Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = System.Drawing.Color.White
            End If


            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property [isVisible]() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Overloads Property [Tooltip]() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub Me_Changed() Handles Me.TextChanged

        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If ACTFieldDescriptor IsNot Nothing Then
                Exit Sub
            End If

            If EntityManager Is Nothing Then
                If ACTField = String.Empty Then
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            Else
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.SetControlAttributes(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                ElseIf Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

End Class

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class ComboBoxGallanexNumber
    Inherits Gallanex.Common.Classes.CustomControls.ComboBoxGallanex

    Sub New()
        MyBase.New()
        ACTPropertyName = "ValueNumber"
    End Sub

End Class

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class ComboBoxGallanexCurrency
    Inherits Gallanex.Common.Classes.CustomControls.ComboBoxGallanex

    Sub New()
        MyBase.New()
        ACTPropertyName = "ValueDecimal"
    End Sub
End Class


End Namespace
