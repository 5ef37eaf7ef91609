' Provides two Windows Forms input controls that can be tied to a field of an ACT! custom
' sub-entity: a Janus numeric edit box locked to currency format, and a MaskedTextBox that can
' also parse its text into a chosen numeric type. Each control keeps its binding settings (entity
' name, field alias, security list, descriptors, host framework) in plain properties filled in by
' the designer or the host form. Binding resolves lazily: assigning a non-null EntityManager, or a
' CurrentItemChanged event from the attached BindingSource, runs RefreshUI. RefreshUI looks up the
' field descriptor for the ACTField alias once, then hands it to SetAttributes.bi, or disables and
' hides the control when no descriptor is found. ACTField and HostFramework therefore need to be
' set before EntityManager is assigned, and RefreshUI logs its errors instead of throwing them.
Imports System.Linq

Imports System.ComponentModel

Imports Act.Framework
Imports Act.Framework.Forms
Imports Act.Framework.GlobalTools
Imports Act.Framework.Views
Imports Act.Framework.Panes
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common.Utilities

Namespace CustomControls

''' <summary>
''' Currency entry control whose bound data lives in the Value property of the Janus numeric edit
''' box rather than in Text.
''' </summary>
<ToolboxBitmap(GetType(TextBox))> _
Public Class TextBoxCurrencyGallanex
    Inherits Janus.Windows.GridEX.EditControls.NumericEditBox

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Drawing.Icon
    Private _EntityBitMap As Drawing.Bitmap

    Private _HostFramework As ActFramework

    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Stays Currency unless the host assigns ACTFieldType; the masked text box class defaults to
    ''' Character instead.
    ''' </summary>
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Currency  'Default value if not used
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    Private imgNotEnabled As Drawing.Bitmap = Nothing
    Private imgNotVisible As Drawing.Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

    ''' <summary>
    ''' Names the member that carries this control's field data, "Value" here and "Text" in the
    ''' masked text box class.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Value"
        End Get
    End Property

    ''' <summary>
    ''' Loads the marker bitmaps and turns on user painting only when DesignMode reports true; the
    ''' currency format mask is applied in every case.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        If Me.DesignMode = True Then
            ' The resource names must match the embedded resource names exactly, because
            ' GetManifestResourceStream returns Nothing for an unknown name and constructing a
            ' Bitmap from Nothing throws.
            imgNotEnabled = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))

            ' Fuchsia pixels in the marker images become transparent, so only the marker shape is
            ' drawn over the box.
            imgNotEnabled.MakeTransparent(Drawing.Color.Fuchsia)
            imgNotVisible.MakeTransparent(Drawing.Color.Fuchsia)

            SetStyle(ControlStyles.UserPaint, True)
            AddHandler Me.Paint, AddressOf Me.MyPaint
        End If

        Me.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
    End Sub

    <ComponentModel.BrowsableAttribute(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

    <Browsable(True)> _
    <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
    <CategoryAttribute("ACT!")> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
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
  Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' A Nothing manager is only stored; a real one triggers the descriptor lookup at once,
            ' which reads ACTField and HostFramework, so those need to be set first.
            _EntityManager = value
            If value Is Nothing Then
            Else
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
            ' Detaches from the previous source so it no longer drives RefreshUI. The
            ' RemoveHandler before AddHandler keeps exactly one subscription when the same source
            ' is assigned twice: the first assignment adds one handler, and the second removes it
            ' at this line and adds it back.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value
            If value Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property


    <ComponentModel.BrowsableAttribute(False)> _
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
            ' Reads through EntityDescriptor without a check, so this throws a
            ' NullReferenceException until EntityDescriptor has been assigned.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <ComponentModel.BrowsableAttribute(False)> _
    Public Property EntityIcon() As Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property

    <ComponentModel.BrowsableAttribute(False)> _
   Public Property EntityBitMap() As Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    <CategoryAttribute("ACT!")> _
    <Browsable(True)> _
    <DescriptionAttribute("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            ' This alias is what RefreshUI resolves. Changing it after a descriptor has been found
            ' has no effect until ACTFieldDescriptor is set back to Nothing.
            _ACTField = value
        End Set
    End Property


    <CategoryAttribute("ACT!")> _
       <DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
    <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles as a cache and a guard: while it holds a descriptor, RefreshUI returns immediately
    ''' without a new lookup.
    ''' </summary>
    <ComponentModel.BrowsableAttribute(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    <ComponentModel.BrowsableAttribute(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    <ComponentModel.BrowsableAttribute(False)> _
    <DescriptionAttribute("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <ComponentModel.BrowsableAttribute(False)> _
    <DescriptionAttribute("Can the end-user remove this control from the form.")> _
    <DefaultValue(True), CategoryAttribute("ACT!")> _
    <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' Exposed as a string for the designer type converter but stored as a Boolean, so the
            ' getter yields "True" or "False".
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' CBool accepts "True"/"False" and numeric text ("0" gives False, "1" gives True); any
            ' other text throws InvalidCastException.
            _ACTisRemovable = CBool(value)
        End Set
    End Property


    <ComponentModel.BrowsableAttribute(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            ' Mirrors ACTFieldDescriptor; the setter below stores nothing, so a descriptor can
            ' only be changed through ACTFieldDescriptor.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
        End Set
    End Property


    <ComponentModel.BrowsableAttribute(False)> _
    Public Property isEnabled() As Boolean
        Set(ByVal Value As Boolean)
            ' Changes only the flag and the back color, not the base Enabled property.
            _isEnabled = Value
            If Not Value Then
                ' Copies the parent's color, so setting False requires the control to already sit
                ' inside a parent.
                Me.BackColor = Parent.BackColor
            Else
                Me.BackColor = System.Drawing.Color.White
            End If
            Invalidate()
        End Set
        Get
            Return _isEnabled
        End Get
    End Property

    <ComponentModel.BrowsableAttribute(False)> _
    Public Property isVisible() As Boolean
        Set(ByVal Value As Boolean)
            ' Stores the flag and repaints; the base Visible property is left unchanged.
            _isVisible = Value
            Invalidate()
        End Set
        Get
            Return _isVisible
        End Get
    End Property

    <ComponentModel.BrowsableAttribute(True)> _
    <ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Set(ByVal Value As String)
            _tooltip = Value
            Invalidate()
        End Set
        Get
            Return _tooltip
        End Get
    End Property


    Protected Sub MyBase_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' Selecting all text on entry means the first keystroke replaces the whole amount instead
        ' of inserting into it.
        Me.SelectAll()
    End Sub

    ''' <summary>
    ''' Runs only when the constructor attached it, which is also the only path that loads the
    ''' bitmaps. It draws at the bottom-right of the clip rectangle: a 100x20 clip with a 16x16
    ''' image draws at (84, 4).
    ''' </summary>
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If Not Me.Enabled Then e.Graphics.DrawImage(Me.imgNotEnabled, (e.ClipRectangle.Width - imgNotEnabled.Width), (e.ClipRectangle.Height - imgNotEnabled.Height))
        If Not Me.Enabled Then e.Graphics.DrawImage(Me.imgNotVisible, (e.ClipRectangle.Width - imgNotVisible.Width), (e.ClipRectangle.Height - imgNotVisible.Height))
    End Sub

    Private Sub Me_Changed() Handles Me.TextChanged
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resolves ACTField to a field descriptor through the current EntityManager and applies it.
    ''' Any exception is caught and logged, leaving the control's state as it was.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If ACTFieldDescriptor IsNot Nothing Then Exit Sub
            ' A missing manager goes straight to the catch block below and is logged, not raised
            ' to the caller.
            If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")

            ' Stores the lookup result in ACTFieldDescriptor, so a successful lookup is never
            ' repeated by later calls.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

            If ACTFieldDescriptor IsNot Nothing Then
                ' Hands the host framework, this control, the descriptor and the manager to
                ' SetAttributes.bi.
                SetAttributes.bi(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                SetVisibleControls()
            Else
                ' Unresolved aliases that begin with "ACTIVITY " or "TBL_ACTIVITY " (trailing
                ' space included) keep the control enabled and visible. Every other unresolved
                ' alias hides it: "ACTIVITY NOTES" stays visible, while "ACTIVITYNOTES" or an
                ' empty ACTField is disabled and hidden.
                If (ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False) Then
                    Enabled = False
                    Visible = False
                End If
            End If

        Catch ex As Exception
            ' The alias is added to the log text so the failing binding can be identified.
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try
    End Sub
    Private Sub SetVisibleControls()

    End Sub


    ''' <summary>
    ''' Ignores the event details. Every current-item change re-enters RefreshUI, which does nothing
    ''' more once a descriptor is cached.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshUI(sender)
    End Sub

End Class


''' <summary>
''' MaskedTextBox variant whose bound data lives in Text. Its Value property converts Text to the
''' numeric type picked by ValueType, and its focus and mouse handlers control how much text is
''' selected.
''' </summary>
<ToolboxBitmap(GetType(TextBox))> _
Public Class TextBoxGallanex
    Inherits System.Windows.Forms.MaskedTextBox

#Region " Properties "

    ''' <summary>
    ''' Numbering starts at 1, so the zero default of the field matches no member; the constructor
    ''' sets _Decimal to avoid that.
    ''' </summary>
    Public Enum ValueTypes
        _Byte = 1
        _Decimal
        _Double
        _Int16
        _Int32
        _Int64
        _SByte
        _Single
        _UInt16
        _UInt32
        _UInt64
    End Enum

    Private _ValueType As ValueTypes


    ''' <summary>
    ''' Converts Text with System.Convert, which uses the current culture. Empty text, unparsable
    ''' text and out-of-range values all yield Nothing, so callers cannot tell "empty" from
    ''' "invalid". For example, "300" with _Byte overflows and "12.5" with _Int32 fails to parse,
    ''' and both return Nothing.
    ''' </summary>
    Public Property Value As Object
        Get
            If Text <> String.Empty Then
                Try
                    Select Case ValueType
                        Case ValueTypes._Byte
                            Return Convert.ToByte(Text)
                        Case ValueTypes._Decimal
                            Return Convert.ToDecimal(Text)
                        Case ValueTypes._Double
                            Return Convert.ToDouble(Text)
                        Case ValueTypes._Int16
                            Return Convert.ToInt16(Text)
                        Case ValueTypes._Int32
                            Return Convert.ToInt32(Text)
                        Case ValueTypes._Int64
                            Return Convert.ToInt64(Text)
                        Case ValueTypes._SByte
                            Return Convert.ToSByte(Text)
                        Case ValueTypes._Single
                            Return Convert.ToSingle(Text)
                        Case ValueTypes._UInt16
                            Return Convert.ToUInt16(Text)
                        Case ValueTypes._UInt32
                            Return Convert.ToUInt32(Text)
                        Case ValueTypes._UInt64
                            Return Convert.ToUInt64(Text)
                    End Select
                Catch ex As Exception
                    Return Nothing
                End Try
                ' Reached only when ValueType holds a number outside the enum, such as 0, so no
                ' case matched.
                Return Nothing
            Else
                Return Nothing
            End If
        End Get
        Set(value As Object)
            ' Assigning Nothing leaves the current text in place rather than clearing it; any
            ' other value goes through ToString and is then subject to the mask.
            If value Is Nothing = False Then Text = value.ToString
        End Set
    End Property


    Public Property ValueType As ValueTypes
        Get
            Return _ValueType
        End Get
        Set(value As ValueTypes)
            _ValueType = value
        End Set
    End Property

#End Region

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Drawing.Icon
    Private _EntityBitMap As Drawing.Bitmap

    Private _HostFramework As ActFramework

    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property

    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Stays Character unless the host assigns ACTFieldType; the currency class defaults to
    ''' Currency instead.
    ''' </summary>
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Character  'Default value if not used
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    Private imgNotEnabled As Drawing.Bitmap = Nothing
    Private imgNotVisible As Drawing.Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Declared as Object but only ever assigned Booleans by the SelectFieldOnEntry setter, which
    ''' is why the getter can use CBool.
    ''' </summary>
    Private _SelectFieldOnEntry As Object = False

    Public Sub New()
        MyBase.New()
        ' Value parses as Decimal unless ValueType is changed later.
        _ValueType = ValueTypes._Decimal

        If Me.DesignMode = True Then
            imgNotEnabled = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))

            imgNotEnabled.MakeTransparent(Drawing.Color.Fuchsia)
            imgNotVisible.MakeTransparent(Drawing.Color.Fuchsia)

            SetStyle(ControlStyles.UserPaint, True)
            AddHandler Me.Paint, AddressOf Me.MyPaint
        End If

        ' Replaces the MaskedTextBox default underscore prompt with a blank, so unfilled mask
        ' positions show as spaces.
        Me.PromptChar = " "c
    End Sub
    Private Sub SetVisibleControls()

    End Sub

    <ComponentModel.BrowsableAttribute(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

    <Browsable(True)> _
       <CategoryAttribute("ACT!")> _
       <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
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
Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value

            If value Is Nothing Then
            Else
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
            ' Same detach-then-attach sequence as the currency class, keeping a single
            ' CurrentItemChanged subscription per source.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value
            If value Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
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
            ' Throws a NullReferenceException while EntityDescriptor is unset.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
   Public Property EntityBitMap() As Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    <Browsable(True)> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
     <CategoryAttribute("ACT!")> _
    <DescriptionAttribute("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property


    <CategoryAttribute("ACT!")> _
    <DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
    <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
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
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    <Browsable(False)> _
    <DescriptionAttribute("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property


    <Browsable(False)> _
    <DefaultValue(True), CategoryAttribute("ACT!")> _
    <DescriptionAttribute("Can the end-user remove this control from the form.")> _
    <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' Round-trips through the designer converter as text; CBool rejects anything other
            ' than Boolean or numeric strings.
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
        End Set
    End Property

    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Set(ByVal Value As Boolean)
            _isEnabled = Value
            If Not Value Then
                ' Requires a parent control to be present when set to False.
                Me.BackColor = Parent.BackColor
            Else
                Me.BackColor = System.Drawing.Color.White
            End If
            Invalidate()
        End Set
        Get
            Return _isEnabled
        End Get
    End Property

    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Set(ByVal Value As Boolean)
            _isVisible = Value
            Invalidate()
        End Set
        Get
            Return _isVisible
        End Get
    End Property

    <Browsable(True)> _
    <ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Set(ByVal Value As String)
            _tooltip = Value
            Invalidate()
        End Set
        Get
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Decides whether entering or clicking the box selects all of its text or just places the
    ''' caret.
    ''' </summary>
    <Browsable(True)> _
    <CategoryAttribute("Custom")> _
    Public Property SelectFieldOnEntry() As Boolean
        Get
            Return CBool(_SelectFieldOnEntry)
        End Get
        Set(ByVal value As Boolean)
            _SelectFieldOnEntry = value
            Invalidate()
        End Set
    End Property


    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same resolution steps as the currency class. The lookup is cached in ACTFieldDescriptor, and
    ''' activity aliases stay visible when unresolved.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If ACTFieldDescriptor IsNot Nothing Then Exit Sub
            If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")

            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

            If ACTFieldDescriptor IsNot Nothing Then
                SetAttributes.bi(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                SetVisibleControls()
            Else
                If (ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False) Then
                    Enabled = False
                    Visible = False
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshUI(sender)
    End Sub

    Private Sub maskedTextBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Enter
        ' With text "1234", entry either selects all four characters or puts the caret at position
        ' 4, depending on SelectFieldOnEntry.
        Me.Focus()
        If SelectFieldOnEntry Then
            Me.SelectionStart = 0
            Me.SelectionLength = Me.Text.Length
        Else
            Me.SelectionStart = Me.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' A mouse click repositions the caret after Enter has run. Re-applying the selection here
    ''' keeps a click from cancelling the select-all, so with the flag on, every click selects
    ''' everything again.
    ''' </summary>
    Private Sub maskedTextBox1_MouseUp(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseUp
        Me.Focus()
        If SelectFieldOnEntry Then
            Me.SelectionStart = 0
            Me.SelectionLength = Me.Text.Length
        ElseIf Me.SelectionStart > Text.Length Then
            Me.SelectionStart = Me.Text.Length
        End If
    End Sub


    ''' <summary>
    ''' Double-click selects the whole text regardless of SelectFieldOnEntry.
    ''' </summary>
    Private Sub maskedTextBox1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DoubleClick
        Me.Focus()
        Me.SelectionStart = 0
        Me.SelectionLength = Me.Text.Length
    End Sub


End Class

End Namespace
