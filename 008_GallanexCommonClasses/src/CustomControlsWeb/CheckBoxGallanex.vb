' Extends the ASP.NET CheckBox so an ACT! form can bind its Checked state to a custom-entity
' field. RefreshUI runs when an EntityManager is assigned or when the EntityBindingSource raises
' CurrentItemChanged. It resolves ACTField to a field descriptor through
' CustomSubEntity.GetFieldDescriptorByAlias and passes the result to SetAttributes.bp. A field
' that is not found hides and disables the box unless its alias names an activity field. Once a
' descriptor is held, later calls return at once, while Size, Location and Font turn strings into
' inline style entries.
Imports Act.Framework
Imports Act.UI
Imports System.Web.UI

Namespace CustomControlsWeb

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.CheckBox))> _
Public Class CheckBoxGallanex
        Inherits System.Web.UI.WebControls.CheckBox


#Region " Custom Control Properties "
        <System.ComponentModel.Browsable(False)> _
                Public Property [Size]() As String
            Get
                ' Strips px from both values, for example "140, 20". The setter appends px without
                ' removing any, so it accepts only this bare form.
                Return Replace(Me.Style.Item("Width"), "px", "") + ", " + Replace(Me.Style.Item("Height"), "px", "")
            End Get
            Set(ByVal Value As String)
                ' Expects bare numbers: "140, 20" gives Width 140px and Height 20px. Only the
                ' height part is trimmed. Without a comma, Height is set and the Width line then
                ' throws ArgumentOutOfRangeException.
                Me.Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
                Me.Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")) + "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Location() As String
            Get
                Return Me.Style.Item("Left") + ", " + Me.Style.Item("Top")
            End Get
            Set(ByVal Value As String)
                ' Also expects bare numbers: "10, 30" gives Left 10px and Top 30px. Unlike Size,
                ' the getter returns the stored values with their px units.
                Me.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
                Me.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")) + "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Font() As String
            Get
                ' Returns the last string assigned, kept in view state so it survives postbacks,
                ' rather than rebuilding it from the style entries.
                Return CStr(Me.ViewState("Font"))
            End Get
            Set(ByVal value As String)
                Dim font1 As System.Drawing.Font
                Dim cvt As System.ComponentModel.TypeConverter
                cvt = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' Same culture-dependent FontConverter parsing as CalendarMonthGallanex.Font.
                ' Styles that are off are cleared, and strikeout wins over underline.
                font1 = DirectCast(cvt.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)

                Me.Style.Item("font-family") = font1.Name
                Me.Style.Item("font-size") = font1.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) + "pt"
                If font1.Bold Then
                    Me.Style.Item("font-weight") = "700"
                Else
                    Me.Style.Remove("font-weight")
                End If

                If font1.Italic Then

                    Me.Style.Item("font-style") = "italic"
                Else
                    Me.Style.Remove("font-style")
                End If

                If font1.Underline Then

                    Me.Style.Item("text-decoration") = "underline"
                Else
                    Me.Style.Remove("text-decoration")
                End If

                If font1.Strikeout Then
                    Me.Style.Item("text-decoration") = "line-through"
                End If
                ' Stored only after parsing has succeeded, so a string the converter rejects
                ' leaves both the previous view-state value and the style entries untouched.
                Me.ViewState("Font") = value
                font1.Dispose()
            End Set
        End Property

        ''' <summary>
        ''' Returns "Checked", the base property that holds the box's state.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Checked"
            End Get
        End Property


        Public Sub New()
            MyBase.New()

            ' New boxes start 140 pixels wide with a transparent background.
            Width = WebControls.Unit.Pixel(140)
            BackColor = Color.Transparent

        End Sub
        Private Sub SetVisibleControls()

        End Sub

        'Use EntityName if the containing form does not have a datasource with CustomEntity Attribute

        'Not used yet..
        Private _EntityName As String = String.Empty
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                ' Stored only; nothing in this class reads it.
                _EntityName = value
            End Set
        End Property

        'Used when binding to current Entity 
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        'Used when binding to current Entity 
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                ' Detaches EntityChanged from the previous source first, so a source that has been
                ' replaced no longer triggers RefreshUI.
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If

                _EntityBindingSource = value

                If Not value Is Nothing Then
                    ' Removing before adding keeps a single subscription. When the same source is
                    ' assigned twice, the check above removes the handler, this line finds nothing
                    ' to remove, and the handler is added once.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property


        'Only set once from Entity.
        Private _EntityManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager() As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                ' RefreshUI reads ACTField, HostFramework and EntityDescriptor when it runs. A
                ' successful lookup is not repeated, so those properties need their values before
                ' the manager is assigned.
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If

            End Set
        End Property

        'Only set once from Entity.
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException if EntityDescriptor has not been set.
                Return EntityDescriptor.DisplayName
            End Get

        End Property
        Private _EntityIcon As System.Drawing.Icon
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        Private _EntityBitMap As System.Drawing.Bitmap
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property


        Private _HostFramework As ActFramework

        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value

                ' Clearing the framework also detaches EntityChanged from the current binding
                ' source, so later item changes no longer reach RefreshUI.
                If value Is Nothing And Not Me.EntityBindingSource Is Nothing Then
                    RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If

            End Set
        End Property

        Private _ACTField As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Category("ACT!")> _
         <System.ComponentModel.Description("Set the ACT! field to bind to")> _
        <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty
        <System.ComponentModel.Category("ACT!")> _
         <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
         <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
         <System.ComponentModel.Browsable(True)> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to Boolean, matching the Checked value the box carries; the value is only
        ''' stored here.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Boolean
        <System.ComponentModel.Browsable(False)> _
              Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <System.ComponentModel.Category("ACT!")> _
         <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
         <System.ComponentModel.Browsable(False)> _
                   Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        Private _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' A String view of a Boolean field: the getter gives "True" or "False", and the setter
        ''' parses with CBool, so unreadable text throws InvalidCastException.
        ''' </summary>
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
        <System.ComponentModel.DefaultValue(True)> _
         <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
         <System.ComponentModel.Browsable(False)> _
         Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Reads ACTFieldDescriptor's backing field; values assigned here are discarded.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            End Set
        End Property

        Private _IsReadOnly As Boolean = False

        <System.ComponentModel.Category("ACT!")> _
<System.ComponentModel.Browsable(True)> _
<System.ComponentModel.Description("Is this control read-Only")> _
        Public Property IsReadOnly() As Boolean

            Get
                Return _IsReadOnly
            End Get
            Set(ByVal value As Boolean)
                _IsReadOnly = value
                ' Read-only is shown by disabling the base control. Setting the flag to False
                ' therefore re-enables the box, even one that RefreshUI disabled.
                Me.Enabled = Not value
            End Set
        End Property

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        Private _isEnabled As Boolean = True

        Private _isVisible As Boolean = True
        <System.ComponentModel.Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)

                ' Only the flag is stored; Visible is left as it is.
                _isVisible = value
            End Set
        End Property


        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' Overrides the base ToolTip with a plain field, so the value belongs to this instance
        ''' alone and is neither read from nor written to the base control's storage.
        ''' </summary>
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
    Public Overrides Property ToolTip() As String
            Get

                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value

            End Set
        End Property
#End Region

#Region " EntityBindingSource Control Event Procedures "

#Region " EntityBindingSource Datasource Control methods "

        ''' <summary>
        ''' Resolves ACTField to a field descriptor and applies it. Exceptions, including the one
        ''' thrown for a missing manager, are caught and logged with the field alias, so callers
        ''' never see them.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)

            Try

                ' Once a descriptor is held, the call ends here, so later CurrentItemChanged
                ' events change nothing.
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    Return
                End If

                If Me.EntityManager Is Nothing Then

                    ' Without a manager, an empty ACTField means the box is unbound and nothing
                    ' happens. A named field with no manager throws, and the Catch below logs it.
                    If Me.ACTField = String.Empty Then
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If

                Else
                    ' The result goes straight into ACTFieldDescriptor, so a found descriptor
                    ' triggers the early return above on the next call. A field that is not found
                    ' leaves it Nothing, and each later event repeats the lookup.
                    Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
                    If Not Me.ACTFieldDescriptor Is Nothing Then

                        ' Runs only after the descriptor was found, passing the framework, this
                        ' control, the descriptor, the manager and EntityDescriptor to
                        ' SetAttributes.bp.
                        Gallanex.Common.Classes.CustomControls.SetAttributes.bp(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                        SetVisibleControls()
                    Else
                        'Don't disable blank fields - as they need to be activated on saveRecord
                        If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                            ' Reached only for an alias that is not found and that starts with
                            ' neither "ACTIVITY " nor "TBL_ACTIVITY ". For example, "Phone" is
                            ' hidden and disabled, while "ACTIVITY Regarding" keeps its state. The
                            ' prefix match is case-sensitive and includes the trailing space.
                            Me.Enabled = False
                            Me.Visible = False
                        End If

                    End If
                End If
            Catch ex As Exception
                ' The log entry names the field alias so the failing control can be identified;
                ' the control keeps whatever state it had reached.
                Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try

        End Sub
#End Region

#Region " EntityBindingSource Control Event Procedures "

        ''' <summary>
        ''' Handler for CurrentItemChanged. EntityBindingSource's setter attaches it, and clearing
        ''' HostFramework removes it. The binding source arrives as sender, and RefreshUI ignores
        ''' it.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub

#End Region


#End Region

    End Class

End Namespace
