' A web drop-down built on the Janus web CalendarCombo, carrying the same binding metadata as the
' CalendarCombo in this namespace. It has a fixed DateValue property name and keeps entity
' context, field name, security text and bindable, removable, enabled and visible flags in private
' fields. DateValue passes straight through to the base Value. The EntityName setter does a
' design-mode descriptor lookup that depends on HostFramework and ACTField being set first. Size
' and Location parse "x, y" text into inline style entries through WithUnit, which adds px only to
' bare numbers and keeps any other unit.
Imports System.ComponentModel
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls


Namespace CustomControlsWeb
    ''' <summary>
    ''' The toolbox bitmap is taken from the Windows Forms ComboBox while the base class is the
    ''' Janus web CalendarCombo.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
    Public Class TimePicker
        Inherits Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo
#Region "Variables"
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor  'ie Account, or Contact 
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        ''' <summary>
        ''' Read by the EntityName setter in design mode, so it needs assigning before the entity
        ''' name.
        ''' </summary>
        Private _HostFramework As ActFramework
        Private _ACTField As String = String.Empty


        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to Date; the ACTFieldType setter can replace it.
        ''' </summary>
        Private _ACTFieldType As FieldDataType = FieldDataType.Date

        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        'set these to nothing otherwise when the component is dropped on a form, it picks up garbage
        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

#End Region


#Region " Unique Properties"

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Callers use this text to find the value property, so it must match the DateValue
                ' property name below.
                Return "DateValue"
            End Get
        End Property

        <Browsable(False)> _
        Public Property DateValue() As Date
            Get
                Return MyBase.Value
            End Get
            Set(ByVal value As Date)
                ' The value is already a Date, so IsDate accepts it and the base Value receives it
                ' unchanged.
                If IsDate(value) Then MyBase.Value = CDate(value)
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                ' Stored first so the new name survives a failure in the lookup below.
                _EntityName = value

                Try
                    If DesignMode Then

                        ' Both operands are evaluated because And does not short-circuit; an empty
                        ' ACTField compares equal to Nothing and skips the lookup.
                        If _EntityName IsNot Nothing And ACTField <> Nothing Then
                            ' Looks up the field descriptor by alias through an entity manager
                            ' built from HostFramework and the name; errors are caught and dropped
                            ' by the Catch below.
                            Dim temp = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, CustomSubEntity.GetEntityManager(HostFramework, _EntityName))
                            If temp IsNot Nothing Then
                            End If
                        End If

                    End If

                Catch ex As Exception

                End Try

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
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property

        <Browsable(False)> _
       Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))

                ' Stores the manager only; nothing is derived from it here.
                _EntityManager = value

                If value IsNot Nothing Then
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
                ' Throws NullReferenceException until EntityDescriptor has been assigned.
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

        <TypeConverter(GetType(ACTCustomTableFieldList))> _
       <Description("Set the ACT! field to bind to")> _
       <Category("ACT!")> _
        <Browsable(True)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Category("ACT!")> _
           <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
            <Browsable(True)> _
            <Description("The users and/or teams which have privileges to this feild")> _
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

        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' The getter shares its backing field with ACTFieldDescriptor and the setter keeps
        ''' nothing, so only ACTFieldDescriptor changes the descriptor.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                'temp fix
            End Set
        End Property

        <Category("ACT!")> _
        <Browsable(False)> _
        <Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <DefaultValue(True)> _
        <Browsable(False)> _
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                ' A Boolean kept as text for the designer. It reads "True" or "False", and the
                ' setter throws InvalidCastException for text CBool cannot read.
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        <Browsable(False)> _
       Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' Only the stored flag changes; Enabled is not touched and BackColor ends White
                ' either way.
                _isEnabled = value
                If value = False Then
                    Me.BackColor = Color.White
                Else
                    Me.BackColor = Color.White
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Only the stored flag changes; the control's Visible property is left alone.
                _isVisible = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Returns the stored style entries width first, each already carrying its unit,
                ' for example "120px, 300px".
                Return Style.Item("Width") & ", " & Style.Item("Height")
            End Get
            Set(ByVal value As String)
                'eg 120px, 300px
                Style.Item("Height") = WithUnit(value.Substring(value.IndexOf(",") + 1))
                ' Input is "width, height". For example "120, 300" gives Width 120px and Height
                ' 300px, with px added to each part that has no unit. Without a comma IndexOf returns -1, so Height
                ' is already set to the whole text plus px when this line throws
                ' ArgumentOutOfRangeException.
                Style.Item("Width") = WithUnit(value.Substring(0, value.IndexOf(",")))
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Left first, then Top, as stored in the style.
                Return Style.Item("Left") & ", " & Style.Item("Top")
            End Get
            Set(ByVal value As String)
                'eg 120px, 300px
                Style.Item("Top") = WithUnit(value.Substring(value.IndexOf(",") + 1))
                ' Text before the comma is Left and text after it is Top, both passed through
                ' WithUnit, so "10, 20px" gives Left 10px and Top 20px. Without a comma this line
                ' throws after Top has already been written.
                Style.Item("Left") = WithUnit(value.Substring(0, value.IndexOf(",")))
            End Set
        End Property

        ''' <summary>
        ''' Trims a part and adds px only when the rest is numeric. "120" becomes "120px", while
        ''' "120px" and "50%" are returned as they are. An empty part, such as the height in "120,",
        ''' comes back empty because IsNumeric rejects empty text.
        ''' </summary>
        Private Shared Function WithUnit(ByVal part As String) As String
            part = part.Trim
            If IsNumeric(part) Then Return part & "px"
            Return part
        End Function

#End Region

        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
