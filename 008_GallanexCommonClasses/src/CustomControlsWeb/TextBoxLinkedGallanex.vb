' Two web text boxes that keep layout and font as strings, expose their text as a typed Value, and
' can attach to a field of an Act custom sub-entity. Size, Location and Font convert between
' strings and entries in the control's Style collection. Font also keeps its raw string in
' ViewState. Binding is driven by assignment: setting EntityBindingSource subscribes EntityChanged
' to CurrentItemChanged, and both a new EntityManager and a record change call RefreshUI.
' RefreshUI looks up ACTField once and then either applies read properties or hides the control.
' Set ACTField, HostFramework and EntityDescriptor before EntityManager, because assigning the
' manager starts the lookup at once.
Namespace CustomControlsWeb

''' <summary>
''' Web TextBox whose layout and font live in the Style collection, which the base control persists.
''' The entity, manager and ACT settings are plain private fields that are not saved in ViewState,
''' so they must be assigned again on every request before binding can work.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Web.UI.WebControls.TextBox))> _
Public Class TextBoxLinkedGallanex
    Inherits System.Web.UI.WebControls.TextBox

#Region " Properties "

    <System.ComponentModel.Browsable(False)> _
    Public Property [Size]() As String
        Get
            ' Reads back what the setter wrote. After Size = "120, 20" this returns "120px, 20px",
            ' and the setter accepts that text unchanged because it strips "px". It returns ", "
            ' when Size was never set.
            Return Me.Style("Width") & ", " & Me.Style("Height")
        End Get
        Set(ByVal Value As String)
            ' Value is "width, height" in pixels, with or without px. For example, "120, 20" gives
            ' Width 120px and Height 20px. It must contain a comma; with none, the width Substring
            ' gets a length of -1 and throws.
            Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            ' When there is more than one comma, the width is the text before the first comma and
            ' the height is everything after it.
            Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Location() As String
        Get
            ' Same round trip as Size. After Location = "10, 30" this returns "10px, 30px", and it
            ' returns ", " if Location was never assigned.
            Return Me.Style("Left") & ", " & Me.Style("Top")
        End Get
        Set(ByVal Value As String)
            ' Value is "left, top" in pixels, with or without px. For example, "10, 30" gives Left
            ' 10px and Top 30px. A comma is required.
            Me.Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            Me.Style("Left") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property [Font]() As String
        Get
            ' Returns the exact string last assigned rather than one rebuilt from Style. It is
            ' Nothing until Font has been set once.
            Return CStr(ViewState("Font"))
        End Get
        Set(ByVal Value As String)
            Dim _font As System.Drawing.Font
            ' The System.Drawing Font converter accepts strings such as "Arial, 9pt, style=Bold,
            ' Italic". That example sets font-family Arial, font-size 9pt, font-weight 700 and
            ' font-style italic.
            Dim converter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' Parsing happens before anything is stored. Text the converter rejects throws here
            ' and leaves the previous ViewState string and styles untouched.
            _font = converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value)
            ViewState("Font") = value
            Me.Style("font-family") = _font.Name
            ' The size stays in points and is formatted with the invariant culture. A 9.75 point
            ' font therefore becomes "9.75pt" even when the UI culture writes a decimal comma.
            Me.Style("font-size") = _font.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
            ' Each style either sets or removes its entry, so assigning a regular font after a
            ' bold one clears the earlier weight instead of leaving it behind.
            If _font.Bold Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
            If _font.Italic Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
            ' Underline and strikeout share text-decoration; when both are set, both are kept.
            If _font.Underline Then Me.Style("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
            If _font.Strikeout Then Me.Style("text-decoration") = If(_font.Underline, "underline line-through", "line-through")
            ' The Font object is only a parse result. Its values have already been copied into
            ' Style, so it is disposed at once to free its native resources.
            _font.Dispose()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            ' Constant "Text", whatever ValueType is set to.
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' The getter picks a conversion by ValueType, and empty text gives Nothing. Byte, Decimal,
    ''' Double and the signed integer types are checked with TryParse first, so bad or out-of-range
    ''' text gives DBNull.Value: "300" as _Byte fails the check. SByte, Single and the unsigned
    ''' types convert directly, and their exceptions are caught and give Nothing: "70000" as _UInt16
    ''' overflows. Both paths parse with the current culture.
    ''' </summary>
    Public Property Value() As Object
        Get
            If Me.Text <> String.Empty Then
                Try
                    ' A ValueType outside 1 to 11, such as an enum cast from 0, matches no Case
                    ' and reaches the Return Nothing after the Try block.
                    Select Case Me.ValueType
                        Case ValueTypes._Byte
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myByte As Byte = 0
                            ' The TryParse result is not used. Convert parses the text again with
                            ' the same current culture and number style, so it succeeds whenever
                            ' TryParse did.
                            If Byte.TryParse(Me.Text, myByte) = True Then Return Convert.ToByte(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Decimal
                            If System.String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myDec As Decimal = 0
                            ' In en-US, "1,234.5" passes the check and returns 1234.5D, while
                            ' "abc" returns DBNull.Value.
                            If Decimal.TryParse(Me.Text, myDec) = True Then Return Convert.ToDecimal(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Double
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myD As Double = 0
                            If Double.TryParse(Me.Text, myD) = True Then Return Convert.ToDouble(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Int16
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myI16 As Int16 = 0
                            If Int16.TryParse(Me.Text, myI16) = True Then Return Convert.ToInt16(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Int32
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myI32 As Integer = 0
                            If Integer.TryParse(Me.Text, myI32) = True Then Return Convert.ToInt32(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Int64
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myI64 As Long = 0
                            If Long.TryParse(Me.Text, myI64) = True Then Return Convert.ToInt64(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._SByte
                            ' There is no TryParse guard from here down. "-129" overflows and "x"
                            ' has a bad format, and both exceptions land in the Catch and give
                            ' Nothing, not DBNull.Value.
                            Return Convert.ToSByte(Me.Text)

                        Case ValueTypes._Single
                            Return Convert.ToSingle(Me.Text)

                        Case ValueTypes._UInt16
                            Return Convert.ToUInt16(Me.Text)

                        Case ValueTypes._UInt32
                            Return Convert.ToUInt32(Me.Text)

                        Case ValueTypes._UInt64
                            Return Convert.ToUInt64(Me.Text)

                    End Select
                Catch ex As Exception
                    ' Callers can therefore get two kinds of empty result: Nothing for empty text
                    ' or a thrown conversion, and DBNull.Value for text that failed TryParse.
                    Return Nothing
                End Try
                Return Nothing
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal value As Object)
            ' Nothing leaves the current text as it is. DBNull.Value.ToString is an empty string,
            ' so DBNull clears the box. Numbers are written with the current culture, so 1.5D
            ' becomes "1,5" under a comma culture, and the getter reads that back under the same
            ' culture.
            If value Is Nothing = False Then Me.Text = value.ToString Else Return
        End Set
    End Property

    ''' <summary>
    ''' Members start at 1, so an unset enum value of 0 matches no Case in Value.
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

    ''' <summary>
    ''' Decimal by default, so a new control returns Decimal values until ValueType is changed.
    ''' </summary>
    Private _ValueType As ValueTypes = ValueTypes._Decimal
    Public Property ValueType() As ValueTypes
        Get
            Return _ValueType
        End Get
        Set(ByVal value As ValueTypes)
            _ValueType = value
        End Set
    End Property
#End Region

#Region " Custom-Entity Element Properties "

    Private _EntityName As String = String.Empty
    Private _EntityID As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    ''' <summary>
    ''' This is the only object the control subscribes to. Every path that replaces or drops it must
    ''' first remove EntityChanged from CurrentItemChanged.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _HostFramework As Act.Framework.ActFramework

#End Region

#Region " ACT! Element Properties "

    ''' <summary>
    ''' The alias that RefreshUI looks up. While it is empty and no manager is set, RefreshUI exits
    ''' quietly and the control stays unbound.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

#End Region

#Region " Icons "

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

#End Region

#Region " Custom Properties 1"

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

#End Region

#Region " Methods "

    Private Sub SetVisibleControls()
    End Sub

#End Region

#Region " HostFramework "

    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            ' Clearing the framework detaches EntityChanged from the current binding source, so
            ' record changes stop calling RefreshUI. The binding source stays assigned, and
            ' setting a framework again does not re-subscribe.
            _HostFramework = value
            If value Is Nothing = True And Me._EntityBindingSource Is Nothing = False Then
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property

#End Region

#Region " Custom Properties - Custom-Entity Element"

    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("ACT!")> _
    Public Property EntityName() As String
        Get
            Return Me._EntityName
        End Get
        Set(ByVal value As String)
            ' Stored only; nothing in this class reads EntityName.
            Me._EntityName = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityID() As String
        Get
            Return Me._EntityID
        End Get
        Set(ByVal Value As String)
            _EntityID = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Assigning a non-Nothing manager runs RefreshUI straight away, so the alias and
            ' descriptors it uses must already be set. Assigning Nothing keeps any resolved field
            ' descriptor and starts nothing.
            _EntityManager = Value
            If Value Is Nothing = False Then RefreshUI(Nothing)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' Detaching from the previous source first means a replaced source can no longer call
            ' EntityChanged on this control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            _EntityBindingSource = Value
            If Value Is Nothing = False Then
                ' Removing before adding keeps a single subscription even when the same source is
                ' assigned twice. One record change therefore runs RefreshUI only once.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws NullReferenceException while EntityDescriptor has not been set.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

#End Region

#Region " Custom Properties - ACT! Element "

    ''' <summary>Defines whether an ACT! feild is linked to the control</summary>
    ''' <value>A String containing the Custom Field alias to be bound to TextBoxGallanex</value>
    <System.ComponentModel.Description("Set the ACT! field to bind to"), _
    System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(ByVal value As String)
            ' Changing the alias after a descriptor has been resolved does not rebind, because
            ' RefreshUI returns early once ACTFieldDescriptor is set. Set ACTFieldDescriptor to
            ' Nothing to force a new lookup.
            Me._ACTField = value
        End Set
    End Property

    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("ACT!")> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            ' Stored as given; nothing in this class reads it.
            Me._ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            ' A non-Nothing descriptor makes RefreshUI skip both the lookup and the attribute
            ' setup. Nothing makes the next RefreshUI look ACTField up again.
            Me._ACTFieldDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            Me._ACTFieldType = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.Description("Is this control bindable to an ACT! field "), _
        System.ComponentModel.Category("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return Me._ACTBindable
        End Get
        Set(ByVal value As Boolean)
            Me._ACTBindable = value
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), _
    System.ComponentModel.Description("Can the end-user remove this control from the form."), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            ' The String property is backed by a Boolean field, so VB converts in both directions.
            ' The getter returns "True" or "False". The setter accepts those words in any case or
            ' numeric text, and other text throws InvalidCastException.
            Return Me._ACTisRemovable
        End Get
        Set(ByVal value As String)
            Me._ACTisRemovable = value
        End Set
    End Property

#End Region

#Region " Custom Properties 1"

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Mirrors ACTFieldDescriptor. The setter body is empty, so an assignment through this
            ' name is discarded and the descriptor can only change through ACTFieldDescriptor or
            ' RefreshUI.
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Stores the flag only and leaves Visible as it is, unlike RefreshUI, which sets
            ' Visible directly.
            Me._isVisible = value
        End Set
    End Property

#End Region

#Region " Hidden Custom Properties 2"

    ''' <summary>
    ''' Holds a Boolean inside an Object. The Boolean property converts on the way in and out, and
    ''' the default is False.
    ''' </summary>
    Private _SelectFieldOnEntry As Object = False
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.DefaultValue(False)> _
    Public Property SelectFieldOnEntry() As Boolean
        Get
            Return _SelectFieldOnEntry
        End Get
        Set(ByVal Value As Boolean)
            _SelectFieldOnEntry = Value
        End Set
    End Property

#End Region

#Region " Events"

    Private Sub Me_Changed() Handles MyBase.TextChanged
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the bound field at most once and then either applies read properties through the
    ''' shared helper or hides the control. Any exception ends in the Catch and is logged, never
    ''' rethrown.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' Once a descriptor is resolved it stays resolved. Later CurrentItemChanged events and
            ' manager assignments return here without reapplying anything.
            If Me.ACTFieldDescriptor Is Nothing = False Then Exit Sub

            If Me.EntityManager Is Nothing Then
                ' No manager and no alias means there is nothing to bind, so the method returns
                ' without logging.
                If Me.ACTField = String.Empty Then
                    Exit Sub
                Else
                    ' An alias without a manager cannot be looked up. This exception is caught
                    ' below and only logged, so the control keeps its current state.
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            End If

            ' The result is stored even when it is Nothing. A failed lookup is therefore tried
            ' again on the next call, while a found one ends all later calls early.
            Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
            If Me.ACTFieldDescriptor Is Nothing = False Then
                ' The helper receives this control together with the framework, field descriptor,
                ' manager and entity descriptor. Any properties it sets come from the helper, not
                ' from this class.
                CustomControls.SetAttributes.SetTextBoxGallanexReadProperties(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)

                SetVisibleControls()
            Else
                ' Aliases beginning "ACTIVITY " or "TBL_ACTIVITY " (trailing space included) stay
                ' enabled and visible when the lookup fails. "TBL_ACTIVITY REGARDING" is kept,
                ' while an unmatched "ACTIVITYDATE" has no space and is hidden. Nothing in the
                ' class shows a hidden control again.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            ' The alias in the message identifies which control failed, since the exception alone
            ' does not.
            Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' Matches the EventHandler shape that BindingSource.CurrentItemChanged requires. The sender is
    ''' forwarded, but RefreshUI does not use it.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

#End Region

End Class

''' <summary>
''' Has the same binding, size, location, font and value rules as TextBoxLinkedGallanex, plus a
''' default size, IsEnabled and Tooltip.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxMultiLineGallanex
    Inherits System.Web.UI.WebControls.TextBox

#Region " Properties "

    <System.ComponentModel.Browsable(False)> _
    Public Property [Size]() As String
        Get
            ' Same round trip as the linked control's Size. The constructor's Width and Height are
            ' WebControl units, not entries in this Style collection, so this returns ", " until
            ' Size is assigned.
            Return Me.Style("Width") & ", " & Me.Style("Height")
        End Get
        Set(ByVal Value As String)
            ' Same "width, height" pixel format as TextBoxLinkedGallanex.Size; a comma is required.
            Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Location() As String
        Get
            ' Returns ", " until Location is assigned, and otherwise text that the setter accepts
            ' back.
            Return Me.Style("Left") & ", " & Me.Style("Top")
        End Get
        Set(ByVal Value As String)
            ' Same "left, top" pixel format as TextBoxLinkedGallanex.Location; a comma is required.
            Me.Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            Me.Style("Left") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property [Font]() As String
        Get
            ' The raw string last assigned, or Nothing before the first assignment.
            Return CStr(ViewState("Font"))
        End Get
        Set(ByVal Value As String)
            Dim _font As System.Drawing.Font
            Dim converter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' Parses with the current UI culture, as in TextBoxLinkedGallanex.Font.
            _font = converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value)
            ViewState("Font") = value
            Me.Style("font-family") = _font.Name
            ' Points with invariant formatting, for example "9.75pt" under any UI culture.
            Me.Style("font-size") = _font.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
            ' Set-or-remove keeps earlier bold or italic values from lingering after a plain font
            ' is assigned.
            If _font.Bold Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
            If _font.Italic Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
            ' When both underline and strikeout are set, both are kept.
            If _font.Underline Then Me.Style("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
            If _font.Strikeout Then Me.Style("text-decoration") = If(_font.Underline, "underline line-through", "line-through")
            ' Only the copied values are needed, so the parsed Font is released here.
            _font.Dispose()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Same rules as TextBoxLinkedGallanex.Value: empty text gives Nothing, and a failed TryParse
    ''' gives DBNull.Value. A failed direct conversion (SByte, Single, unsigned types) is caught and
    ''' gives Nothing.
    ''' </summary>
    Public Property Value() As Object
        Get
            If Me.Text <> String.Empty Then
                Try
                    ' A ValueType outside 1 to 11 matches no Case and falls through to the Return
                    ' Nothing after the Try block.
                    Select Case Me.ValueType
                        Case ValueTypes._Byte
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myByte As Byte = 0
                            ' TryParse and Convert use the same culture and style, so this Convert
                            ' cannot fail once the check passes. Out-of-range text such as "256"
                            ' gives DBNull.Value.
                            If Byte.TryParse(Me.Text, myByte) = True Then Return Convert.ToByte(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Decimal
                            If System.String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myDec As Decimal = 0
                            If Decimal.TryParse(Me.Text, myDec) = True Then Return Convert.ToDecimal(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Double
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myD As Double = 0
                            If Double.TryParse(Me.Text, myD) = True Then Return Convert.ToDouble(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Int16
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myI16 As Int16 = 0
                            If Int16.TryParse(Me.Text, myI16) = True Then Return Convert.ToInt16(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Int32
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myI32 As Integer = 0
                            If Integer.TryParse(Me.Text, myI32) = True Then Return Convert.ToInt32(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._Int64
                            If String.IsNullOrEmpty(Me.Text) = True Then Return DBNull.Value
                            Dim myI64 As Long = 0
                            If Long.TryParse(Me.Text, myI64) = True Then Return Convert.ToInt64(Me.Text) Else Return DBNull.Value

                        Case ValueTypes._SByte
                            ' These direct conversions throw on bad or overflowing text, and the
                            ' Catch turns that into Nothing.
                            Return Convert.ToSByte(Me.Text)

                        Case ValueTypes._Single
                            Return Convert.ToSingle(Me.Text)

                        Case ValueTypes._UInt16
                            Return Convert.ToUInt16(Me.Text)

                        Case ValueTypes._UInt32
                            Return Convert.ToUInt32(Me.Text)

                        Case ValueTypes._UInt64
                            Return Convert.ToUInt64(Me.Text)

                    End Select
                Catch ex As Exception
                    Return Nothing
                End Try
                Return Nothing
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal value As Object)
            ' Nothing leaves the text unchanged, and DBNull.Value clears it because its ToString
            ' is empty.
            If value Is Nothing = False Then Me.Text = value.ToString Else Return
        End Set
    End Property

    ''' <summary>
    ''' A separate type from the linked control's ValueTypes, even though the members and numbers
    ''' match.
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

    ''' <summary>
    ''' Decimal until changed.
    ''' </summary>
    Private _ValueType As ValueTypes = ValueTypes._Decimal
    Public Property ValueType() As ValueTypes
        Get
            Return _ValueType
        End Get
        Set(ByVal value As ValueTypes)
            _ValueType = value
        End Set
    End Property
#End Region

#Region " Custom-Entity Element Properties "

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    ''' <summary>
    ''' The one subscription target. Each assignment path removes EntityChanged from it before
    ''' replacing or dropping it.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _HostFramework As Act.Framework.ActFramework

#End Region

#Region " ACT! Element Properties "

    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

#End Region

#Region " Icons "

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

#End Region

#Region " Custom Properties 1"

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

#End Region

#Region " Methods "

    Private Sub SetVisibleControls()
    End Sub

#End Region

#Region " Constructor "

    Public Sub New()
        ' The default box is 200 by 44 pixels. The integers convert to pixel Units on the
        ' WebControl Height and Width.
        Me.Height = 44
        Me.Width = 200
    End Sub

#End Region

#Region " HostFramework "

    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            ' Clearing the framework detaches EntityChanged, but the binding source stays assigned
            ' and is not re-subscribed later.
            _HostFramework = value
            If value Is Nothing = True And Me._EntityBindingSource Is Nothing = False Then
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property

#End Region

#Region " Custom Properties - Custom-Entity Element"

    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("ACT!")> _
    Public Property EntityName() As String
        Get
            Return Me._EntityName
        End Get
        Set(ByVal value As String)
            ' Stored only; nothing in this class reads EntityName.
            Me._EntityName = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Assigning a manager runs RefreshUI immediately, so set ACTField, HostFramework and
            ' EntityDescriptor first.
            _EntityManager = Value
            If Value Is Nothing = False Then RefreshUI(Nothing)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' Detach from the previous source so it no longer refreshes this control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            _EntityBindingSource = Value
            If Value Is Nothing = False Then
                ' Removing before adding leaves exactly one handler, even if the same source is
                ' assigned again.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws NullReferenceException while EntityDescriptor is Nothing.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

#End Region

#Region " Custom Properties - ACT! Element "

    ''' <summary>Defines whether an ACT! feild is linked to the control</summary>
    ''' <value>A String containing the Custom Field alias to be bound to TextBoxGallanex</value>
    <System.ComponentModel.Description("Set the ACT! field to bind to"), _
    System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(ByVal value As String)
            ' Changing the alias after resolution is ignored by RefreshUI until ACTFieldDescriptor
            ' is cleared.
            Me._ACTField = value
        End Set
    End Property

    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("ACT!")> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            ' A non-Nothing descriptor suppresses RefreshUI's lookup and attribute setup, while
            ' Nothing allows the next lookup.
            Me._ACTFieldDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            Me._ACTFieldType = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.Description("Is this control bindable to an ACT! field "), _
        System.ComponentModel.Category("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return Me._ACTBindable
        End Get
        Set(ByVal value As Boolean)
            Me._ACTBindable = value
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), _
    System.ComponentModel.Description("Can the end-user remove this control from the form."), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            ' VB converts between String and Boolean here. The getter yields "True" or "False",
            ' and the setter throws InvalidCastException for text that is neither a Boolean word
            ' nor a number.
            Return Me._ACTisRemovable
        End Get
        Set(ByVal value As String)
            Me._ACTisRemovable = value
        End Set
    End Property

#End Region

#Region " Custom Properties 1"

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Mirrors ACTFieldDescriptor, and the empty setter discards anything assigned through
            ' this name.
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property

    ''' <summary>Defines whether the field is enabled or disabled</summary>
    ''' <value>A Boolean value that determines if the field should be enabled or disabled</value>
    <System.ComponentModel.Browsable(False)> _
    Public Property IsEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Setting True paints the background white. Setting False only stores the flag and
            ' leaves BackColor as it was, and neither value changes Enabled, which RefreshUI sets
            ' directly.
            Me._isEnabled = value
            If value = True Then Me.BackColor = System.Drawing.Color.White
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Flag only; Visible is not touched.
            Me._isVisible = value
        End Set
    End Property

    ''' <summary>Defines the tooltip of the object</summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("ACT!")> _
    Public Property Tooltip() As String
        Get
            ' VB names ignore case, so this declaration hides the inherited ToolTip. The text is
            ' kept in _tooltip and is not passed to the base property.
            Return Me._tooltip
        End Get
        Set(ByVal value As String)
            Me._tooltip = value
        End Set
    End Property

#End Region

#Region " Events"

    Private Sub Me_Changed() Handles MyBase.TextChanged
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' Returns immediately once a descriptor exists, so later record changes reapply
            ' nothing.
            If Me.ACTFieldDescriptor Is Nothing = False Then Exit Sub

            If Me.EntityManager Is Nothing Then
                ' No manager and no alias is an unbound control, so the method exits quietly.
                If Me.ACTField = String.Empty Then
                    Exit Sub
                Else
                    ' Caught below and logged with the alias, leaving the control unchanged.
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            End If
            ' A Nothing result is stored as well, so the next call tries the lookup again.
            Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
            If Me.ACTFieldDescriptor Is Nothing = False Then
                CustomControls.SetAttributes.SetTextBoxGallanexReadProperties(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)

                SetVisibleControls()
            Else
                ' Activity aliases with the trailing space survive a failed lookup. Every other
                ' unmatched alias leaves the control disabled and hidden.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Every lookup or helper failure ends here and is logged, not rethrown.
            Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' CurrentItemChanged handler that forwards to RefreshUI. It runs once per change because the
    ''' binding source setter keeps a single subscription.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

#End Region

End Class
End Namespace
