' Gives a web text box a link to a custom entity field through Act.Framework. Its Size, Location
' and Font strings are written as CSS entries in the Style collection. Value parses Text into the
' numeric type chosen by ValueType and returns Nothing when Text is empty or cannot be converted.
' Binding runs when EntityManager is assigned or when the EntityBindingSource current item
' changes. Both routes call RefreshUI, which looks up ACTFieldDescriptor from ACTField once, then
' either applies attributes through SetAttributes or disables and hides the control. RefreshUI
' reads ACTField and HostFramework, so both should be set before EntityManager.
Imports System.Web.UI.WebControls
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls.SetAttributes

Namespace CustomControlsWeb

    <ToolboxBitmap(GetType(System.Web.UI.WebControls.TextBox))> _
Public Class TextBoxLinkedGallanex
        Inherits System.Web.UI.WebControls.TextBox

#Region "ACT Linked Control Properties"

        ''' <summary>
        ''' Chooses the conversion that Value applies to Text. With the _Decimal default, Text
        ''' "12.5" reads back as a Decimal under a culture that uses a period as the decimal
        ''' separator.
        ''' </summary>
        Private _ValueType As ValueTypes = ValueTypes._Decimal

#End Region

        ''' <summary>
        ''' Numbered from 1, so a ValueType of 0, or any other value outside 1 to 11, falls to Case
        ''' Else in Value and reads as Nothing.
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
        ''' This is the source whose CurrentItemChanged event runs RefreshUI. It is kept so the
        ''' handler can be detached when a different source is assigned.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _HostFramework As Act.Framework.ActFramework

        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' RefreshUI fills this from ACTField. While it holds a descriptor, RefreshUI returns at
        ''' once, so the lookup runs only until a descriptor is found.
        ''' </summary>
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Alphanumeric
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True

        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' Declared as Object but holds a Boolean, which the SelectFieldOnEntry getter converts
        ''' back on each read.
        ''' </summary>
        Private _SelectFieldOnEntry As Object = False

#End Region

#Region " Constructors "

#Region " New Textbox Properties "

#Region " Sizing Properties "

        <Browsable(False)> _
       Public Property [Size]() As String
            Get
                ' Returns width first, then height, with units kept. For example, "200px, 44px".
                Return Style.Item("Width") & ", " & Style.Item("Height")
            End Get
            Set(ByVal value As String)
                ' Input is "width, height", with or without px. For example, "200, 44" gives Width
                ' "200px" and Height "44px". The text must contain a comma; without one,
                ' Substring(0, -1) throws ArgumentOutOfRangeException. Only the part after the
                ' comma is trimmed.
                Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style.Item("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <Browsable(False)> _
       Public Property Location() As String
            Get
                ' Returns left first, then top, with units kept, for example "120px, 30px". Before
                ' either is set, the result is just ", ".
                Return Style.Item("Left") & ", " & Style.Item("Top")
            End Get
            Set(ByVal value As String)
                ' Input is "left, top", with or without px. For example, "120, 30" gives Left
                ' "120px" and Top "30px". A comma is required, as in Size.
                Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style.Item("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

#End Region

        <Browsable(False)> _
        Public Property [Font]() As String
            Get
                ' Returns the exact string last assigned, not a form rebuilt from the parsed font.
                ' Before any assignment it returns Nothing.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal value As String)
                Dim fnt As System.Drawing.Font
                Dim font_converter As ComponentModel.TypeConverter
                font_converter = ComponentModel.TypeDescriptor.GetConverter( _
                    GetType(System.Drawing.Font))
                ' Parses text in the font converter's format, such as "Arial, 10pt, style=Bold"
                ' under an English culture. Text that cannot be parsed throws here, before
                ' ViewState or Style is touched, so a failed assignment leaves the previous font
                ' in place.
                fnt = CType(font_converter.ConvertFromString(Nothing, _
                    Globalization.CultureInfo.CurrentUICulture, value), _
                    System.Drawing.Font)
                ViewState("Font") = value

                ' Traced from "Arial, 10pt, style=Bold": font-family becomes Arial, font-size
                ' becomes 10pt and font-weight becomes 700, and font-style and text-decoration are
                ' removed.
                Style.Item("font-family") = fnt.Name
                ' The invariant culture keeps a period as the decimal separator, so 9.75 points is
                ' written as 9.75pt whatever the UI culture is.
                Style.Item("font-size") = fnt.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' A font without bold removes a font-weight written by an earlier assignment, and
                ' so for italic and underline.
                If fnt.Bold Then Style.Item("font-weight") = "700" Else Style.Remove("font-weight")
                If fnt.Italic Then Style.Item("font-style") = "italic" Else Style.Remove("font-style")
                If fnt.Underline Then Style.Item("text-decoration") = "underline" Else Style.Remove("text-decoration")
                ' Underline and Strikeout share text-decoration. When both are set, both are kept.
                If fnt.Strikeout Then Style.Item("text-decoration") = If(fnt.Underline, "underline line-through", "line-through")
                ' The Font object is needed only to read its parts. It is disposed once those
                ' parts have been copied out as strings.
                fnt.Dispose()

            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            'returns the name of the property this control is linked to.
            Get
                ' The linked value lives in Text, which is also the property that Value parses and
                ' writes.
                Return "Text"
            End Get
        End Property

        Public Property Value() As Object
            Get
                ' Empty Text reads as Nothing rather than zero, so callers cannot tell a cleared
                ' box from a missing value.
                If Me.Text <> String.Empty Then
                    ' Convert parses with the current culture. Any failure, such as a format error
                    ' for "abc" or an overflow for "300" with _Byte, is caught below and reads as
                    ' Nothing.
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
                ' Assigning Nothing leaves the old Text in place. Other values go through
                ' ToString, so 12.5D becomes "12.5" under an English culture. ValueType plays no
                ' part in writing.
                If Not value Is Nothing Then Me.Text = value.ToString
            End Set
        End Property

        ''' <summary>
        ''' Changing it leaves Text untouched. It only changes how the next read of Value converts
        ''' that text.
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
                ' Only stored here. RefreshUI passes it to SetACTAttributes, so changing it after
                ' a descriptor has been found does not reapply any attributes.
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

        Private _EntityID As String = String.Empty
        <Browsable(False)> _
        Public Property EntityID() As String
            Get
                Return _EntityID
            End Get
            Set(ByVal value As String)
                _EntityID = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Stored before RefreshUI runs, because RefreshUI reads EntityManager through this
                ' property.
                _EntityManager = value

                ' Assigning Nothing skips RefreshUI and keeps any descriptor, Enabled and Visible
                ' state already set.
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
                ' Detaching from the previous source first stops it from running RefreshUI on this
                ' control after it has been replaced.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding keeps exactly one subscription when the same source
                    ' is assigned twice. RemoveHandler for a handler that is not attached does
                    ' nothing.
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
                ' Reads straight through EntityDescriptor, so it throws NullReferenceException
                ' while EntityDescriptor is Nothing.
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

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
        <Description("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                ' Only stored here. The lookup by this alias happens in RefreshUI, so a change
                ' made after a descriptor has been found has no effect until ACTFieldDescriptor is
                ' set back to Nothing.
                _ACTField = value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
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
                ' The Boolean field is returned as the string "True" or "False".
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                ' The string is converted back to Boolean. "True", "false" and numeric text such
                ' as "0" are accepted, and any other text throws InvalidCastException.
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Reads the same field as ACTFieldDescriptor, so it shows whatever descriptor
                ' RefreshUI found.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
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

        <Browsable(True)> _
        Public Property SelectFieldOnEntry() As Boolean
            Get
                ' The Object field is converted to Boolean on every read.
                Return _SelectFieldOnEntry
            End Get
            Set(ByVal value As Boolean)
                _SelectFieldOnEntry = value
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
        ''' Resolves ACTFieldDescriptor from ACTField through EntityManager, then either configures
        ''' the control or hides it. Every exception, including the one raised for a missing
        ''' EntityManager, is logged here and not passed to the caller.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try

                ' Once a descriptor is known, later calls return here without doing anything,
                ' including the call made for each CurrentItemChanged. Setting ACTFieldDescriptor
                ' to Nothing forces a new lookup.
                If ACTFieldDescriptor IsNot Nothing Then
                    Return
                Else
                    ' Thrown only to reach the Catch below, which logs it with the field alias.
                    ' The control's state is left as it was.
                    If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    'USE ACT Custom Entity Manager
                    ' USE ACTFIELD
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                    ' The descriptor is handed over together with HostFramework, the control and
                    ' the entity manager, which is why HostFramework needs its value first.
                    If ACTFieldDescriptor IsNot Nothing Then
                        Gallanex.Common.Classes.CustomControls.SetAttributes.SetACTAttributes(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                        SetVisibleControls()
                    ElseIf ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        ' Reached when no descriptor was found and ACTField starts with neither
                        ' "ACTIVITY " nor "TBL_ACTIVITY ". For example, an alias "Region" with no
                        ' descriptor disables and hides the control, while "ACTIVITY Regarding"
                        ' leaves it unchanged. The trailing space in each prefix matters, so
                        ' "ACTIVITYTYPE" is hidden.
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' Callers such as the EntityManager setter never see a lookup failure. The alias
                ' in the message identifies which control failed.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try

        End Sub

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Runs on each CurrentItemChanged of EntityBindingSource. The sender is passed on, but
            ' RefreshUI does not read it.
            RefreshUI(sender)
        End Sub

#End Region

    End Class

End Namespace
