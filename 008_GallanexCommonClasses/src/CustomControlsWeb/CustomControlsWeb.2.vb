' Provides web server controls (a base button with three derived buttons, a label and a
' placeholder panel) and one Windows Forms label that carry Act framework field, security and
' entity settings for a form designer. The derived buttons only set caption and size, and inherit
' a fixed Character field type and a field-backed tooltip from the base button. The web label and
' panel turn designer-style strings such as "120, 20" or a font description into inline CSS
' entries. The data label resolves a field descriptor from ACTField in RefreshUI, subscribes to
' CurrentItemChanged, and copies the current item's value into Text.
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace CustomControlsWeb

    ''' <summary>
    ''' Web button that inherits ButtonGallanex; the constructor fixes its caption and a 140 by 30
    ''' size.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class ButtonDynamicGallanex : Inherits ButtonGallanex

        ''' <summary>
        ''' Initial value of _CodeSnippet, so ACTCodeSnippet returns this VB statement text until
        ''' something else is assigned.
        ''' </summary>
        Private Const defaultCodeSnippet As String = "Return MessageBox.Show(""Run any VB.NET code using this button. Please see the ACTCodeSnippet property in the form designer."", ""Hello World"",MessageBoxButtons.OK,MessageBoxIcon.Asterisk )"
        ''' <summary>
        ''' Starts empty rather than Nothing, so EntityName reads as an empty string before any
        ''' assignment.
        ''' </summary>
        Private _EntityName As String = String.Empty

        ''' <summary>
        ''' Every new dynamic button starts with this caption and a 140 by 30 size; later
        ''' assignments to Text, Width or Height replace them.
        ''' </summary>
        Public Sub New()
            Me.Text = "Dynamic Code"
            Me.Width = 140
            Me.Height = 30
        End Sub

#Region " ACT! Specific Properties "
        ''' <summary>
        ''' Holds the field name picked from the type converter's list; the value is stored as
        ''' given, with no check that the field exists.
        ''' </summary>
        <Browsable(True)> _
        <Description("Set the ACT! field ")> _
        <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
        <Category("ACT!")> _
        Public Overloads Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        ''' <summary>
        ''' Free-text list of users and teams, edited through the custom UI type editor and kept
        ''' verbatim in _ACTSecurity.
        ''' </summary>
        <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Overloads Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        ''' <summary>
        ''' Starts as defaultCodeSnippet through _CodeSnippet's initialiser; assigning Nothing makes
        ''' the getter return Nothing, not the default.
        ''' </summary>
        <Description("Open the code editor."), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Category("ACT!")> _
        <Browsable(True)> _
        Public Property ACTCodeSnippet() As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal Value As String)
                _CodeSnippet = Value
            End Set
        End Property

        <Browsable(False)> _
        <Category("ACT!")> _
        <Description("Is this Bindable ")> _
        Public Overloads Property ACTBindable() As Boolean
            Get
                ' Reads are fixed at False, so this button reports itself as not bindable whatever
                ' was assigned; the setter only updates _ACTBindable.
                Return False
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        ''' <summary>
        ''' Declared without a type, so it returns Object; every instance returns the string "Text".
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName()
            Get
                Return "Text"
            End Get
        End Property

        <Browsable(False)> _
        Public Overloads Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                ' Setting True forces a white background; setting False leaves BackColor
                ' unchanged.
                If Value Then Me.BackColor = Color.White
            End Set
        End Property

        <Browsable(False)> _
        Public Overloads Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                ' Only the flag is stored; the control's own Visible property is not touched.
                _isVisible = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Overloads with the same signature hides ButtonGallanex.ToolTip. Through a ButtonGallanex
        ''' reference, that class's _tooltip is read; through this type, the separate field here is
        ''' read.
        ''' </summary>
        <Browsable(True)> Public Overloads Property ToolTip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

        ''' <summary>
        ''' Handles the base Click event; the body runs only outside design mode, and any exception
        ''' raised inside the Try is written to the error log under "RunCode" instead of reaching
        ''' the page.
        ''' </summary>
        Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
            If Not Me.DesignMode Then
                Try

                Catch ex As Exception
                    Utilities.LogError.Write(ex, "RunCode")
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Entity binding state for the designer and host; these references are set and read only
        ''' through the Entity* properties further down.
        ''' </summary>
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        ''' <summary>
        ''' Both flags start True, so a new button reports itself enabled and visible before
        ''' anything is assigned.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Seeded from the constant, so a new button already holds a snippet for the code editor to
        ''' show.
        ''' </summary>
        Private _CodeSnippet As String = defaultCodeSnippet
        Private _HostApplication As Act.UI.ActApplication
        Private _HostFramework As Act.Framework.ActFramework

        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
            End Set
        End Property
        ''' <summary>
        ''' Carries no Browsable(False), unlike HostFramework, so property grids list it by default.
        ''' </summary>
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                _HostApplication = value
            End Set
        End Property

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing

        ''' <summary>
        ''' The converter supplies the selectable entity names; whatever string is assigned is
        ''' stored unchanged.
        ''' </summary>
        <Browsable(True), Category("ACT!"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
        Public Overloads Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property
        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                Me._EntityManager = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As System.Windows.Forms.BindingSource)
                _EntityBindingSource = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Needs EntityDescriptor to be assigned first; while it is Nothing, this member
                ' access throws NullReferenceException.
                Return (Me.EntityDescriptor).DisplayName
            End Get
        End Property
        Private _EntityIcon As Icon
        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                _EntityIcon = Value
            End Set
        End Property
        Private _EntityBitMap As Bitmap
        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value
            End Set
        End Property

    End Class

    <ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonOKGallanex : Inherits ButtonGallanex

        ''' <summary>
        ''' Caption "&amp;OK" and a 100 by 30 size are set on every new instance; values applied
        ''' later by markup or the designer replace them.
        ''' </summary>
        Public Sub New()
            Me.Text = "&OK"
            Me.Width = 100
            Me.Height = 30
        End Sub

        Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click

        End Sub

    End Class

    <ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonCancelGallanex : Inherits ButtonGallanex

        ''' <summary>
        ''' Same 100 by 30 size as the OK button, with the caption "Cancel".
        ''' </summary>
        Public Sub New()
            Me.Text = "Cancel"
            Me.Width = 100
            Me.Height = 30
        End Sub

        Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click

        End Sub


    End Class

    ''' <summary>
    ''' Common base for the buttons above: it reports a fixed Character field type, exposes a
    ''' Boolean removable flag as a String, and overrides ToolTip so the text lives in a private
    ''' field.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonGallanex : Inherits Web.UI.WebControls.Button
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _borderWidth As Integer = 1
        Private _borderColor As Color = Color.Black
        Private _tooltip As String = String.Empty

        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType()
            Get
                ' Untyped, so it returns Object; every instance returns Character, and
                ' _ACTFieldType is not consulted.
                Return Act.Framework.Database.FieldDataType.Character
            End Get
        End Property

        <DefaultValue(True), Category("ACT!"), Description("Can the end-user remove this control from the form."), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                ' The Boolean field is converted implicitly in both directions: True reads back as
                ' "True"; on assignment "False" or "0" gives False, "1" gives True, and text such
                ' as "yes" throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        <Browsable(True), Category("ACT!")> _
        Public Overrides Property ToolTip() As String
            Get
                ' As an override, this is also what any code reading ToolTip through a base
                ' WebControl reference gets; the text sits in a plain field rather than ViewState,
                ' so it does not survive a postback unless set again.
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Web label whose designer-style properties Size, Location, Font and Name are translated into
    ''' inline CSS style entries and the control ID.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
    Public Class LabelGallanex : Inherits System.Web.UI.WebControls.Label

        Public Event IsDirtyChanged As EventHandler
        Private _ACTField As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Default inline font set at construction; a later Font assignment overwrites both
        ''' entries.
        ''' </summary>
        Public Sub New()
            Me.BackColor = System.Drawing.Color.Transparent
            Me.Style.Item("font-family") = "Microsoft Sans Serif"
            Me.Style.Item("font-size") = "8.25pt"
        End Sub

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Strips "px" from both style entries: Width "120px" and Height "20px" give "120,
                ' 20". With neither set, both Replace calls give Nothing and the result is ", ".
                Return Replace(Style.Item("Width"), "px", "") & ", " & Replace(Style.Item("Height"), "px", "")
            End Get
            Set(ByVal Value As String)
                ' Text after the comma is trimmed but text before it is not: "120, 20" gives
                ' Height "20px" and Width "120px", while " 120,20" gives Width " 120px". Without a
                ' comma IndexOf returns -1, so Height receives the whole value and the next line
                ' throws ArgumentOutOfRangeException after Height has already changed.
                Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
                Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")) & "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Unlike Size, the getter keeps the units: after setting "10, 20" it returns
                ' "10px, 20px".
                Return Style.Item("Left") & ", " & Style.Item("Top")
            End Get
            Set(ByVal Value As String)
                ' Same comma split as Size: the trimmed text after the comma becomes Top and the
                ' text before it becomes Left, each with "px" appended.
                Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
                Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")) & "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Property Name() As String
            Get
                ' Maps straight onto the server control ID, so assigning a name changes the ID.
                Return Me.ID
            End Get
            Set(ByVal Value As String)
                Me.ID = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property Font() As String
            Get
                ' Returns the last string assigned, kept in ViewState, not a value rebuilt from
                ' the style entries; before any assignment it is Nothing.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal Value As String)
                ' Parsing uses the Font type converter with the current UI culture, so the
                ' separators expected in Value follow that culture; a family at 9.75pt with
                ' style=Bold yields the resolved family name, font-size "9.75pt" and font-weight
                ' 700.
                Dim fontConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                Dim fEntity As System.Drawing.Font = CType(fontConverter.ConvertFromString(Nothing, Globalization.CultureInfo.CurrentUICulture, Value), System.Drawing.Font)
                Me.Style.Item("font-family") = fEntity.Name
                ' The size is written with the invariant culture, so 8.25 always gives "8.25pt".
                Me.Style.Item("font-size") = fEntity.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "pt"
                ' A later font without bold or italic removes the earlier font-weight and
                ' font-style.
                If fEntity.Bold Then Me.Style.Item("font-weight") = "700" Else Me.Style.Remove("font-weight")
                If fEntity.Italic Then Me.Style.Item("font-style") = "italic" Else Me.Style.Remove("font-style")
                ' Underline is applied first and strikeout afterwards, so a font with both ends up
                ' with text-decoration "line-through" only; strikeout alone still sets it, because
                ' the Remove on this line runs first.
                If fEntity.Underline Then Me.Style.Item("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
                If fEntity.Strikeout Then Me.Style.Item("text-decoration") = "line-through"
                ' Stored only after parsing has succeeded, so an unparsable value throws at the
                ' conversion and leaves both the styles and ViewState as they were; ViewState
                ' keeps the string across postbacks.
                ViewState("Font") = Value
                ' The style entries hold copied strings, so the parsed font can be released right
                ' away.
                fEntity.Dispose()
            End Set
        End Property
        <Browsable(False)> _
        Public Property TextAlign() As String
            Get
                ' Assignments are accepted and dropped, and reads always give an empty string.
                Return String.Empty
            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        ''' <summary>
        ''' Shadows hides the base Label ToolTip. Text set through this type lives in _tooltip and
        ''' is also passed to the base property, so it is rendered.
        ''' </summary>
        <Browsable(True), Category("ACT!")> _
        Public Shadows Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                MyBase.ToolTip = value
            End Set
        End Property
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                ' Typed as FieldDataType here, unlike the button's untyped version, and fixed at
                ' Character.
                Return Act.Framework.Database.FieldDataType.Character
            End Get
        End Property
        <DefaultValue(True), Category("ACT!"), Description("Can the end-user remove this control from the form."), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                ' Same implicit String-to-Boolean conversion as the button's ACTisRemovable: "0"
                ' or "False" store False, and unparsable text throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property


        ''' <summary>
        ''' Hidden from the property grid here, unlike the buttons' ACTField, but otherwise stored
        ''' as given.
        ''' </summary>
        <Browsable(False), Category("ACT!"), Description("Set the ACT! field "), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property
        <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Overloads Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property


    End Class
    ''' <summary>
    ''' Windows Forms label that shows one field of the binding source's current item; the field is
    ''' named by ACTField and resolved against EntityManager in RefreshUI.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
    Public Class LabelDataGallanex : Inherits System.Windows.Forms.Label
        Private _EntityName As String = String.Empty
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Private _HostFramework As Act.Framework.ActFramework
        Private _tooltip As String = String.Empty
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to Character, the same type the web controls report as fixed.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Character
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Public Sub New()
            Me.BackColor = Color.Transparent
        End Sub

        <Browsable(True), Category("ACT!")> _
        Public Shadows Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                ' Invalidate queues a repaint; the text is not handed to any tooltip component
                ' here.
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As Act.Framework.ActFramework)
                _HostFramework = Value
                ' Clearing the framework while a binding source is held detaches EntityChanged, so
                ' later position changes stop refreshing Text; assigning a framework never
                ' attaches the handler, which happens only in RefreshUI.
                If Value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(False), Category("ACT!"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
        Public Overloads Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property
        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As System.Windows.Forms.BindingSource)
                ' Only the reference is stored; subscribing to its CurrentItemChanged happens in
                ' RefreshUI, so set this before EntityManager.
                _EntityBindingSource = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                Me._EntityManager = Value
                ' Assigning a manager triggers the first RefreshUI, so EntityBindingSource and
                ' ACTField need to be set before this property; assigning Nothing leaves the
                ' current Text and subscription as they are.
                If Not Value Is Nothing Then RefreshUI(Nothing)
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Needs EntityDescriptor to be assigned first; while it is Nothing, this member
                ' access throws NullReferenceException.
                Return (Me.EntityDescriptor).DisplayName
            End Get
        End Property
        Private _EntityIcon As Icon
        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                _EntityIcon = Value
            End Set
        End Property
        Private _EntityBitMap As Bitmap
        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value
            End Set
        End Property

        <Category("ACT!"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList)), Description("Set the ACT! field to bind to"), Browsable(True)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Browsable(True)> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Overloads Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal Value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Reads return the same descriptor as ACTFieldDescriptor; assignments through this
                ' property are dropped, so use ACTFieldDescriptor to change it.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            End Set
        End Property

        <Browsable(False), Category("ACT!"), Description("Is this control bindable to an ACT! field ")> _
        Public Overloads Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property
        <Browsable(False), DefaultValue(True), Category("ACT!"), Description("Can the end-user remove this control from the form."), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
        Public Overloads Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Handler for CurrentItemChanged, attached in RefreshUI; it passes the binding source
            ' on as sender.
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Works in two phases. The first call resolves the descriptor and subscribes to the
        ''' binding source; once a descriptor exists, each later call only copies the current item's
        ''' value into Text. Any exception, including the NullReferenceException from a missing
        ''' binding source, is logged and not rethrown, so callers such as the EntityManager setter
        ''' never see it.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' Fast path once a descriptor is resolved: with no current item Text keeps its
                ' previous value, and Exit Sub skips both resubscription and a fresh lookup until
                ' ACTFieldDescriptor is cleared.
                If Not ACTFieldDescriptor Is Nothing Then
                    If Not EntityBindingSource.Current Is Nothing Then
                        Text = CStr(ACTFieldDescriptor.GetValue(EntityBindingSource.Current))
                        Me.Enabled = True
                    End If
                    Exit Sub
                End If
                ' Removing before adding keeps exactly one subscription however often this runs;
                ' skipped in design mode.
                If Not Me.DesignMode AndAlso Not EntityBindingSource Is Nothing Then
                    RemoveHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                ' With no manager, an empty ACTField is left alone, while a named field raises an
                ' exception that the Catch below logs.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If
                Else
                    ' Resolved once and cached in ACTFieldDescriptor, which sends later calls down
                    ' the fast path above.
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManager)
                    If Not ACTFieldDescriptor Is Nothing Then
                        Text = CStr(ACTFieldDescriptor.GetValue(EntityBindingSource.Current))
                    ElseIf Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                Utilities.LogError.Write(ex, "LabelGallanex:RefreshUI")
            End Try
        End Sub

    End Class


    ''' <summary>
    ''' Fuchsia placeholder panel. Its Size and Location parse strings exactly like LabelGallanex's,
    ''' including the failure when there is no comma.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Web.UI.WebControls.TextBox))> _
    Public Class UnknownControl : Inherits Web.UI.WebControls.Panel

        Public Sub New()
            Me.BackColor = Color.Fuchsia
        End Sub

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Returns numbers without units, such as "200, 50", while Location below keeps the
                ' "px" suffix.
                Return Replace(Style.Item("Width"), "px", "") & ", " & Replace(Style.Item("Height"), "px", "")
            End Get
            Set(ByVal Value As String)
                Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
                Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")) & "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Property Location() As String
            Get
                Return Style.Item("Left") & ", " & Style.Item("Top")
            End Get
            Set(ByVal Value As String)
                Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
                Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")) & "px"
            End Set
        End Property

    End Class

End Namespace
