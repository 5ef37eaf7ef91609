' Links a web text box to a custom entity field through Act.Framework. Size, Location and Font are
' stored as CSS entries in the Style collection, and Value parses Text by the numeric type set in
' ValueType. Assigning EntityManager, or a change of the current item in EntityBindingSource, runs
' RefreshUI. RefreshUI resolves ACTFieldDescriptor from ACTField once, then either passes it to
' SetAttributes.SetACTAttributes or disables and hides the control. It reads ACTField and
' HostFramework, so those need their values before EntityManager is set, and lookup errors go to
' LogError instead of the caller.
Imports System.Web.UI.WebControls
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports bcParser
Imports Gallanex.Common.Classes.CustomControls.SetAttributes

Namespace CustomControlsWeb

    ''' <summary>
    ''' Same binding, style and Value rules as TextBoxLinkedGallanex. It adds a default size of 200
    ''' by 44 and the isEnabled and Tooltip properties.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxMultiLineGallanex
        Inherits System.Web.UI.WebControls.TextBox

#Region "ACT Linked Control Properties"

        ''' <summary>
        ''' Decides how Value converts Text. Under the _Decimal default, "3.25" reads as a Decimal
        ''' when the culture uses a period as the decimal separator.
        ''' </summary>
        Private _ValueType As ValueTypes = ValueTypes._Decimal

#End Region

        ''' <summary>
        ''' Values start at 1, so a ValueType cast from 0, or from any number above 11, matches no
        ''' Case in Value and yields Nothing.
        ''' </summary>
        Public Enum ValueTypes
            _Byte = 1
            _Decimal = 2
            _Double = 3
            _Int16 = 4
            _Int32 = 5
            _Int64 = 6
            _SByte = 7
            _Single = 8
            _UInt16 = 9
            _UInt32 = 10
            _UInt64 = 11
        End Enum

#Region "ACT! Properties"

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        ''' <summary>
        ''' Holds the source whose CurrentItemChanged is wired to EntityChanged. It is kept so that
        ''' exact subscription can be removed when the property changes.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _HostFramework As Act.Framework.ActFramework

        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' RefreshUI fills this once from ACTField. A non-Nothing value makes every later RefreshUI
        ''' call return at once.
        ''' </summary>
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to Alphanumeric until it is assigned through ACTFieldType.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Alphanumeric
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True

        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

#End Region

#Region " Constructors "

#Region " New Textbox Properties "

#Region " Sizing Properties "

        <Browsable(False)> _
        Public Property [Size]() As String
            Get
                ' Width comes first, then height, units included. For example, "200px, 44px".
                Return Style.Item("Width") & ", " & Style.Item("Height")
            End Get
            Set(ByVal value As String)
                ' Expects "width, height", with or without px. For example, "300, 60" gives Width
                ' "300px" and Height "60px". Without a comma, Substring(0, -1) throws
                ' ArgumentOutOfRangeException. Only the part after the comma is trimmed.
                Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style.Item("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Left comes first, then top, as stored, for example "10px, 80px". With neither
                ' set it returns ", ".
                Return Style.Item("Left") & ", " & Style.Item("Top")
            End Get
            Set(ByVal value As String)
                ' Expects "left, top", with or without px. For example, "10, 80" gives Left "10px"
                ' and Top "80px". The comma is required here too.
                Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style.Item("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

#End Region

        <Browsable(False)> _
        Public Property [Font]() As String
            Get
                ' Gives back the original assigned string, or Nothing if Font was never set.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal value As String)
                Dim fnt As System.Drawing.Font
                Dim font_converter As ComponentModel.TypeConverter
                font_converter = ComponentModel.TypeDescriptor.GetConverter( _
                    GetType(System.Drawing.Font))
                ' The font converter reads text such as "Tahoma, 8pt, style=Italic" under an
                ' English culture. Unparseable text throws at this line, before ViewState and
                ' Style change, so the old font stays.
                fnt = CType(font_converter.ConvertFromString(Nothing, _
                    Globalization.CultureInfo.CurrentUICulture, value), _
                    System.Drawing.Font)
                ViewState("Font") = value

                ' Worked through for "Tahoma, 8pt, style=Italic": font-family Tahoma, font-size
                ' 8pt and font-style italic, with font-weight and text-decoration removed.
                Style.Item("font-family") = fnt.Name
                ' Invariant formatting keeps the period separator CSS expects, so 8.25 points
                ' becomes 8.25pt under any UI culture.
                Style.Item("font-size") = fnt.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' A font without bold, italic or underline removes any earlier font-weight,
                ' font-style or text-decoration.
                If fnt.Bold Then Style.Item("font-weight") = "700" Else Style.Remove("font-weight")
                If fnt.Italic Then Style.Item("font-style") = "italic" Else Style.Remove("font-style")
                If fnt.Underline Then Style.Item("text-decoration") = "underline" Else Style.Remove("text-decoration")
                ' This shares text-decoration with Underline and is written after it, so a font
                ' with both keeps both.
                If fnt.Strikeout Then Style.Item("text-decoration") = If(fnt.Underline, "underline line-through", "line-through")
                ' After its name, size and style flags have been copied into strings, the Font
                ' object is no longer needed and is released.
                fnt.Dispose()

            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            'returns the name of the property this control is linked to.
            Get
                ' Text is the linked property, and it is the same property that Value converts.
                Return "Text"
            End Get
        End Property

        Public Property Value() As Object
            Get
                ' No text reads as Nothing, not zero.
                If Me.Text <> String.Empty Then
                    ' Conversion uses the current culture. A bad format such as "1,2,3" for
                    ' _Int32, or an out-of-range value such as "-1" for _UInt16, is caught and
                    ' returns Nothing.
                    Try
                        Select Case ValueType
                            Case ValueTypes._Byte
                                Return Convert.ToByte(Me.Text)
                            Case ValueTypes._Decimal
                                Return Convert.ToDecimal(Me.Text)
                            Case ValueTypes._Double
                                Return Convert.ToDouble(Me.Text)
                            Case ValueTypes._Int16
                                Return Convert.ToInt16(Me.Text)
                            Case ValueTypes._Int32
                                Return Convert.ToInt32(Me.Text)
                            Case ValueTypes._Int64
                                Return Convert.ToInt64(Me.Text)
                            Case ValueTypes._SByte
                                Return Convert.ToSByte(Me.Text)
                            Case ValueTypes._Single
                                Return Convert.ToSingle(Me.Text)
                            Case ValueTypes._UInt16
                                Return Convert.ToUInt16(Me.Text)
                            Case ValueTypes._UInt32
                                Return Convert.ToUInt32(Me.Text)
                            Case ValueTypes._UInt64
                                Return Convert.ToUInt64(Me.Text)
                            Case Else
                                Return Nothing
                        End Select
                    Catch ex As Exception
                        Return Nothing
                    End Try
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Object)
                ' A Nothing value is ignored and Text keeps its old content. Anything else is
                ' stored through ToString, for example 42 becomes "42", whatever ValueType says.
                If Not value Is Nothing Then Me.Text = value.ToString
            End Set
        End Property

        ''' <summary>
        ''' Switching types does not rewrite Text. It only alters the next conversion made by Value.
        ''' </summary>
        Public Property [ValueType]() As ValueTypes
            Get
                Return _ValueType
            End Get
            Set(ByVal value As ValueTypes)
                _ValueType = value
            End Set
        End Property

        Public Sub New()
            MyBase.New()

            ' The integers convert to pixel Units and set the WebControl Height and Width
            ' properties. These are separate from the Height and Width entries that the Size
            ' property writes into Style.
            Me.Height = 44
            Me.Width = 200

        End Sub

#End Region

#End Region


        Private Sub SetVisibleControls()

        End Sub

#Region "ACT! Framework Variables"

        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                ' RefreshUI hands this to SetACTAttributes, so it must be set before
                ' EntityManager. Changing it later does not reapply attributes once a descriptor
                ' exists.
                _HostFramework = value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Assigned first so that RefreshUI, which reads EntityManager through this
                ' property, sees the new manager.
                _EntityManager = value

                ' A Nothing manager does not run RefreshUI, so the control keeps its current
                ' descriptor and visibility.
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If

            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' The old source is unhooked first, so it stops refreshing this control once
                ' replaced.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding means reassigning the same source still leaves one
                    ' handler. Removing an unattached handler has no effect.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Goes through EntityDescriptor directly and throws NullReferenceException while
                ' that is Nothing.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
            Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        <Category("ACT!")> _
        <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
        <Description("Set the ACT! field to bind to")> _
        <Browsable(True)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                ' Read only by RefreshUI, which stops looking up once ACTFieldDescriptor is
                ' filled. A later change needs that descriptor cleared to take effect.
                _ACTField = value
            End Set
        End Property

        <Browsable(True)> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Category("ACT!")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value

            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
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

        <Category("ACT!")> _
        <Browsable(False)> _
        <DefaultValue(True)> _
        <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
        <Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                ' Returns the Boolean field as "True" or "False".
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                ' Converts the text to Boolean. Words such as "true" and numbers such as "1" work,
                ' while other text throws InvalidCastException.
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Shares its backing field with ACTFieldDescriptor and so returns whatever
                ' RefreshUI resolved.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            End Set
        End Property


        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                ' False is stored and nothing more. Neither BackColor nor the inherited Enabled
                ' changes.
                If Value = False Then Return

                ' Setting True paints the background white but does not set Enabled back to True.
                Me.BackColor = Color.White

            End Set
        End Property

        <Browsable(False)> _
        Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
            End Set
        End Property

        <Category("ACT!")> _
        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                ' VB names ignore case, so this hides the inherited WebControl.ToolTip. A value
                ' set here goes to _tooltip, which this class does not pass to the base property.
                _tooltip = Value
            End Set
        End Property

#End Region


        Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)

        End Sub

        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#Region "ACT! Control Main Procedures "


        ''' <summary>
        ''' Looks up ACTFieldDescriptor by the ACTField alias through EntityManager, then configures
        ''' or hides the control. All exceptions stop at the Catch and are logged.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try

                ' After the first successful lookup, every later call returns here, including
                ' those made on each CurrentItemChanged. Clearing ACTFieldDescriptor allows a
                ' fresh lookup.
                If ACTFieldDescriptor IsNot Nothing Then
                    Return
                Else
                    ' Raised only so the Catch below records it together with the alias. Nothing
                    ' about the control changes.
                    If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    'USE ACT Custom Entity Manager
                    ' USE ACTFIELD
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                    ' With a descriptor, SetACTAttributes gets HostFramework, this control and the
                    ' manager. Without one, aliases beginning with "ACTIVITY " or "TBL_ACTIVITY "
                    ' leave the control untouched, and any other alias, such as "Notes", makes it
                    ' disabled and hidden.
                    If ACTFieldDescriptor IsNot Nothing Then
                        Gallanex.Common.Classes.CustomControls.SetAttributes.SetACTAttributes(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                        SetVisibleControls()
                    ElseIf ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        'ACT!ENTITY & without ACT! FIELD
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' Because the error is logged here instead of thrown, the EntityManager setter and
                ' EntityChanged never raise one. The alias in the message identifies the failing
                ' control.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Called for each CurrentItemChanged of EntityBindingSource. RefreshUI takes the
            ' sender but never uses it.
            RefreshUI(sender)
        End Sub

#End Region


    End Class

End Namespace
