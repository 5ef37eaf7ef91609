' Windows Forms controls for forms hosted in the ACT! framework, each carrying design-time ACT!
' metadata such as field name, removability and security. The group box can show a Clear button
' that resets its direct child controls according to each child's ACTPropertyName. The data label
' shows one field of a custom sub-entity: assigning EntityManager calls RefreshUI, which resolves
' a field descriptor from ACTField and subscribes to the binding source's CurrentItemChanged, so
' later record changes come back through EntityChanged. RefreshUI reads EntityBindingSource and
' ACTField at that moment, so both need to be set before EntityManager, and assigning Nothing to
' HostFramework detaches the subscription.
Imports Gallanex.Common.Utilities

Namespace CustomControls

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
Public Class GroupBoxGallanex
    Inherits System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Backs a String property, so Visual Basic converts between text and Boolean on each get and
    ''' set; text other than a Boolean word such as "True" or "False" throws InvalidCastException on
    ''' assignment.
    ''' </summary>
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _ShowClearButton As Boolean = False

    ''' <summary>
    ''' Created in the constructor and added as a child of the group box, so it also appears in the
    ''' Controls collection that the Clear handler walks.
    ''' </summary>
    Friend WithEvents btnClear As Button

    Public Sub New()

        BackColor = System.Drawing.Color.FromArgb(153, 204, 255)

        ' The button is 50 by 20 and starts hidden; only ShowClearButton makes it visible.
        btnClear = New Button
        btnClear.Size = New System.Drawing.Size(50, 20)
        btnClear.Text = "Clear"
        btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.Visible = False
        Me.Controls.Add(btnClear)

    End Sub

    <System.ComponentModel.CategoryAttribute("Custom"), _
        System.ComponentModel.Browsable(True)> _
   Public Property ShowClearButton() As Boolean
        Get
            Return _ShowClearButton
        End Get
        Set(ByVal value As Boolean)
            _ShowClearButton = value
            ' The button is placed here as well as on Resize, so it sits at the top-right corner
            ' even if no resize happens after it becomes visible.
            btnClear.Location = New Point(Me.Width - btnClear.Width - 5, 5)
            btnClear.Visible = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.CategoryAttribute("Custom"), _
        System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            ' Repaints the control; the text itself is only stored here.
            MyBase.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Always reports Text, whatever the backing field holds.
            Return Act.Framework.Database.FieldDataType.Text
        End Get
    End Property

    <System.ComponentModel.Category("ACT!"), _
System.ComponentModel.DefaultValue(True), _
System.ComponentModel.Browsable(False), _
System.ComponentModel.Description("Can the end-user remove this control from the form."), _
System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' Returns the Boolean as text, for example "True".
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the button 5 pixels from the right and top edges. For a width of 300 and a button
        ' width of 50, X = 300 - 50 - 5 = 245.
        btnClear.Location = New Point(Me.Width - btnClear.Width - 5, 5)
    End Sub

    Private Sub btnClear_click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnClear.Click
        Try
            ' The default button is No, so pressing Enter without choosing leaves every field
            ' untouched.
            If MessageBox.Show("Clear all the fields in this panel?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' ctl is untyped, so each member access below is late bound. Only direct children
                ' are visited; controls inside nested containers are not reset.
                For Each ctl In Me.Controls
                    Dim fieldname As String = String.Empty
                    ' A control without an ACTPropertyName property, such as the Clear button
                    ' itself, keeps an empty name and matches the empty case, so it is skipped.
                    If System.ComponentModel.TypeDescriptor.GetProperties(ctl)("ACTPropertyName") IsNot Nothing Then
                        fieldname = System.ComponentModel.TypeDescriptor.GetProperties(ctl)("ACTPropertyName").GetValue(ctl)
                    End If
                    ' Upper-casing makes the match case-insensitive, so "Text" and "TEXT" reset
                    ' the same way.
                    fieldname = fieldname.ToUpper
                    Select Case fieldname
                        ' Each case writes to the property the name points at. A control that
                        ' lacks that member throws at run time, and the outer Catch then stops the
                        ' loop, leaving later controls unchanged.
                        Case "VALUE" : ctl.Value = 0
                        Case "TEXT" : ctl.Text = String.Empty
                        Case "CHECKED" : ctl.checked = False
                        Case "TEXTRTF" : ctl.TextRTF = String.Empty
                        ' Date controls are cleared with DBNull.Value rather than a date.
                        Case "DATEVALUE" : ctl.DateValue = DBNull.Value
                        Case String.Empty

                    End Select
                Next
                ' Runs validation on the whole form after the reset, so the validation handlers of
                ' the cleared controls run.
                Me.FindForm.ValidateChildren()

            End If
        Catch ex As Exception
            ' Errors are logged rather than shown, and the click then ends quietly.
            LogError.Write(ex, "btnClear_click")
        End Try
    End Sub
End Class

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelGallanex
    Inherits System.Windows.Forms.Label

    Public Event IsDirtyChanged As System.EventHandler

    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Cached copy of the caption; the getter refreshes it from Text before returning it.
    ''' </summary>
    Private _label As String = String.Empty
    Private _ACTSecurity As String = String.Empty

    <System.ComponentModel.CategoryAttribute("Custom"), _
        System.ComponentModel.Browsable(True)> _
    Public Property LabelText() As String
        Get
            ' The cached value follows Text, so changes made directly to Text show here too.
            If _label <> MyBase.Text Then _label = MyBase.Text
            Return _label
        End Get
        Set(ByVal value As String)
            _label = value
            ' Writes both the cache and Text, so the two stay equal after a set.
            MyBase.Text = value
        End Set
    End Property


    <System.ComponentModel.CategoryAttribute("Custom"), _
        System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            MyBase.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Always reports Text, whatever the backing field holds.
            Return Act.Framework.Database.FieldDataType.Text
        End Get
    End Property

    <System.ComponentModel.Category("ACT!"), _
System.ComponentModel.DefaultValue(True), _
System.ComponentModel.Browsable(False), _
System.ComponentModel.Description("Can the end-user remove this control from the form."), _
System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' Returns the Boolean as text; the setter accepts only text that converts to Boolean.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("ACT!"), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("Set the ACT! field "), _
    System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("ACT!"), _
   System.ComponentModel.Browsable(True), _
   System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
   System.ComponentModel.EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), _
        GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Public Sub New()
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

End Class

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelDataGallanex
    Inherits System.Windows.Forms.Label


    ''' <summary>
    ''' Only stored here; RefreshUI resolves the field through EntityManager and ACTField, not
    ''' through this name.
    ''' </summary>
    Private _EntityName As String = String.Empty

    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap

    Private _HostFramework As Act.Framework.ActFramework
    Private _tooltip As String = String.Empty
    Private _ACTField As String = String.Empty
    Private _FormatString As String = String.Empty
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    ''' <summary>
    ''' Starts as Text; unlike the other labels, this property can be written.
    ''' </summary>
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Text
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand

    <System.ComponentModel.CategoryAttribute("Custom"), _
        System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            MyBase.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value

            ' Detaches the record-change handler when the host goes away, so the binding source
            ' stops calling back into this label. Both operands of And are always evaluated, and
            ' neither can fail.
            If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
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
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning a manager starts binding at once, so EntityBindingSource and ACTField must
            ' already be set. Assigning Nothing leaves the current text and handler as they are.
            If value Is Nothing = False Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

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
            ' Throws NullReferenceException when no EntityDescriptor has been assigned.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("ACT!"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Set the ACT! field to bind to"), _
    System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), _
   System.ComponentModel.Browsable(True), _
   System.ComponentModel.Description("Format string of the label")> _
    <System.ComponentModel.TypeConverter(GetType(ACTDataLabelFormatStringsConverter))> _
    Public Property FormatString() As String
        Get
            ' Maps the friendly names offered in the designer to .NET standard format specifiers;
            ' any other value, such as a custom date pattern like "dd/MM/yyyy", is returned
            ' unchanged. For example, "Decimal" becomes "N2", so 1234.5 shows as "1,234.50" under
            ' an English (US) culture.
            Select Case _FormatString
                Case "Currency" : Return "C"
                Case "Decimal" : Return "N2"
                Case "General" : Return "G"
                Case "Number" : Return "N"
                Case "Percent" : Return "P"

            End Select
            ' An empty stored value comes back empty, and RefreshUI reads that as no formatting.
            Return _FormatString
        End Get
        Set(ByVal value As String)
            _FormatString = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("ACT!"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
        System.ComponentModel.EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), _
         GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Returns the same descriptor as ACTFieldDescriptor; the descriptor is changed only
            ' through ACTFieldDescriptor.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), _
    System.ComponentModel.DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand), _
    System.ComponentModel.Browsable(True)> _
    Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
        Get
            Return _SpellCheckMode
        End Get
        Set(ByVal value As DevExpress.XtraSpellChecker.SpellCheckMode)
            _SpellCheckMode = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("Can the end-user remove this control from the form."), _
    System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' Returns the Boolean as text; the setter accepts only text that converts to Boolean.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property


    Public Sub New()
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Handler for CurrentItemChanged; it re-reads the field whenever the binding source moves
        ' to another record or the current one changes.
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Whole numbers are converted to Int32 before formatting, so the Decimal's stored scale does
    ''' not show. For example, "42.0" with "G" gives "42" rather than "42.0". Text outside the Int32
    ''' range throws OverflowException, and non-numeric text throws FormatException; the caller
    ''' catches both and keeps the raw text.
    ''' </summary>
    Private Function FormatNumericText(ByVal text As String) As String
        Dim numericValue As Decimal = Convert.ToDecimal(text)
        If numericValue = Decimal.Truncate(numericValue) Then Return Convert.ToInt32(numericValue).ToString(Me.FormatString)
        Return numericValue.ToString(Me.FormatString)
    End Function

    ''' <summary>
    ''' Runs in two phases. On the first call, with no descriptor yet, it resolves one from ACTField
    ''' and subscribes to record changes. Once a descriptor exists, later calls only re-read and
    ''' format the current record's value.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)

        Try
            If Me.ACTFieldDescriptor IsNot Nothing Then
                ' With no current record, the text is left as it was and the label is not
                ' re-enabled.
                If EntityBindingSource.Current IsNot Nothing Then
                    ' The raw value comes first; the formatting below may then replace it.
                    Me.Text = ACTFieldDescriptor.GetValue(EntityBindingSource.Current)
                    If Me.FormatString <> String.Empty Then

                        ' A value that does not convert keeps its raw text. For example, a Float
                        ' "abc" fails Convert.ToDouble and is shown unformatted. Text fields are
                        ' never formatted.
                        Try
                            Select Case ACTFieldDescriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.TimeSpan, Act.Framework.Database.FieldDataType.Time
                                    Me.Text = Convert.ToDateTime(Me.Text).ToString(Me.FormatString)
                                Case Act.Framework.Database.FieldDataType.Float
                                    Me.Text = Convert.ToDouble(Me.Text).ToString(Me.FormatString)
                                Case Act.Framework.Database.FieldDataType.Money
                                    Me.Text = Convert.ToDecimal(Me.Text).ToString(Me.FormatString)
                                Case Act.Framework.Database.FieldDataType.Numeric
                                    Me.Text = FormatNumericText(Me.Text)

                            End Select
                        Catch ex As Exception

                        End Try
                    End If
                    ' Re-enables the label once a record's value has been shown.
                    Me.Enabled = True
                End If
            Else
                If Me.EntityManager Is Nothing Then
                    ' No manager and no field means nothing to bind, so the call ends quietly.
                    If Me.ACTField = String.Empty Then Exit Sub

                    ' A field without a manager raises this error, which the outer Catch logs
                    ' instead of passing to the caller.
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")

                Else
                    If Me.ACTField <> String.Empty Then
                        ' The subscription is skipped in the designer, so design surfaces never
                        ' react to record changes.
                        If Not Me.DesignMode Then
                            If Me.EntityBindingSource IsNot Nothing Then
                                ' Removing before adding keeps exactly one subscription across
                                ' repeated calls, for example when EntityManager is assigned
                                ' twice. Removing a handler that was never added does nothing.
                                RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                                AddHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            End If
                        End If

                        Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Me.ACTField, Me.EntityManager)
                        If Me.ACTFieldDescriptor IsNot Nothing Then
                            ' The first read uses the same binding source, so a missing
                            ' EntityBindingSource throws here and the error is logged by the outer
                            ' Catch.
                            Me.Text = Me.ACTFieldDescriptor.GetValue(EntityBindingSource.Current)
                            If Me.FormatString <> String.Empty Then
                                Try
                                    ' This repeats the formatting of the first phase: dates use
                                    ' the format string directly, Float goes through Double, Money
                                    ' through Decimal, and Numeric through FormatNumericText.
                                    Select Case Me.ACTFieldDescriptor.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.TimeSpan, Act.Framework.Database.FieldDataType.Time
                                            Me.Text = Convert.ToDateTime(Me.Text).ToString(Me.FormatString)
                                        Case Act.Framework.Database.FieldDataType.Float
                                            Me.Text = Convert.ToDouble(Me.Text).ToString(Me.FormatString)
                                        Case Act.Framework.Database.FieldDataType.Money
                                            Me.Text = Convert.ToDecimal(Me.Text).ToString(Me.FormatString)
                                        Case Act.Framework.Database.FieldDataType.Numeric
                                            Me.Text = FormatNumericText(Me.Text)
                                    End Select
                                Catch ex As Exception

                                End Try
                            End If

                        Else

                            ' When the field cannot be resolved, the label is disabled and hidden,
                            ' except for names starting with "ACTIVITY " or "TBL_ACTIVITY ", which
                            ' stay visible with their current text. Because the descriptor stays
                            ' Nothing, the next call tries the lookup again.
                            If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                                Me.Enabled = False
                                Me.Visible = False
                                Exit Sub
                            End If

                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            ' Every error in the refresh is logged under this tag, and the label keeps whatever
            ' text it had.
            LogError.Write(ex, "LabelGallanex:RefreshUI")
        End Try


    End Sub

End Class

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelFieldGallanex
    Inherits System.Windows.Forms.Label

    Public Event IsDirtyChanged As System.EventHandler
    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _ACTSecurity As String = String.Empty


    <System.ComponentModel.CategoryAttribute("Custom"), _
        System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            MyBase.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Always reports Text, whatever the backing field holds.
            Return Act.Framework.Database.FieldDataType.Text
        End Get
    End Property

    <System.ComponentModel.Category("ACT!"), _
System.ComponentModel.DefaultValue(True), _
System.ComponentModel.Browsable(False), _
System.ComponentModel.Description("Can the end-user remove this control from the form."), _
System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' Returns the Boolean as text; the setter accepts only text that converts to Boolean.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("ACT!"), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("Set the ACT! field "), _
    System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("ACT!"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
    System.ComponentModel.EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), _
         GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property


    ''' <summary>
    ''' The only constructor takes the caption, so each instance is created with its text already
    ''' set.
    ''' </summary>
    Public Sub New(ByVal text As String)

        Me.Text = text
        ' Right alignment places the caption against the field that follows it on the form.
        Me.TextAlign = ContentAlignment.MiddleRight

    End Sub

End Class

End Namespace
