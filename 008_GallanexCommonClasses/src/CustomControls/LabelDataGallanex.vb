' Shows one field of the current record of a BindingSource as label text, optionally passed
' through a .NET format string. The host sets EntityBindingSource and ACTField first and then
' EntityManager, whose setter calls RefreshUI. That first call looks up and caches the field
' descriptor, subscribes EntityChanged to CurrentItemChanged outside design mode, and writes the
' value. Later record changes come back through EntityChanged into RefreshUI, which reuses the
' cached descriptor. Setting HostFramework to Nothing detaches that handler, and errors inside
' RefreshUI are logged rather than thrown.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Global
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework.Connection
Imports Act.Framework.Actions
Imports System.Windows.Forms
Imports System.Windows.Forms.Design


Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelDataGallanex
    Inherits System.Windows.Forms.Label

#Region "MetaData / Gallanex Classes"

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _HostFramework As ActFramework

    Private _tooltip As String = String.Empty 'Temp
    Private _ACTField As String = String.Empty
    Private _FormatString As String = String.Empty
    ''' <summary>
    ''' Holds the result of the field lookup. While it is non-null, RefreshUI takes the short path:
    ''' it does not look the field up again or rewire the handler, so a later change to ACTField has
    ''' no effect unless this is reset to Nothing.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTFieldType As FieldDataType = FieldDataType.Text
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' The initial value matches the DefaultValue attribute on SpellCheckMode, so the designer
    ''' serializes it only when it is changed.
    ''' </summary>
    Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType

#End Region

    ''' <summary>
    ''' The background is transparent so the parent form shows behind the text.
    ''' </summary>
    Public Sub New()
        Me.BackColor = Color.Transparent
    End Sub

#Region "Control Properties"

    <Category("Custom"), Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
            ' Clearing the framework while a binding source is attached unsubscribes
            ' EntityChanged, so later record changes stop updating this label; removing a handler
            ' that was never added does nothing.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged 'Remove handler
        End Set
    End Property

    <Category("ACT!")> _
         <Browsable(True), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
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
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            ' A non-null manager triggers RefreshUI at once, so EntityBindingSource and ACTField
            ' should already be set because RefreshUI reads EntityBindingSource.Current. An
            ' exception there is logged and the text stays unchanged.
            If Not _EntityManager Is Nothing Then RefreshUI()
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Requires EntityDescriptor to be set; while it is Nothing this getter throws
            ' NullReferenceException.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As Icon)
            _EntityIcon = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

#End Region

#Region "Gallanex Properties"

    <Browsable(True), _
    TypeConverter(GetType(ACTCustomTableFieldList)), _
    Category("ACT!"), _
    Description("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <Category("Custom"), TypeConverter(GetType(ACTDataLabelFormatStringsConverter)), Description("Format string of the label"), Browsable(True)> _
    Public Property FormatString() As String
        Get
            ' Maps the designer's friendly names to standard .NET specifiers. For example, a
            ' stored "Decimal" reads back as "N2", so 1234.5 formats as "1,234.50" under an en-US
            ' culture. Any other text, such as a custom "yyyy-MM-dd", is returned unchanged.
            Dim myText1 As String = _FormatString

            Select Case myText1
                Case "Currency"
                    myText1 = "C"
                Case "Decimal"
                    myText1 = "N2"
                Case "General"
                    myText1 = "G"
                Case "Number"
                    myText1 = "N"
                Case "Percent"
                    myText1 = "P"
            End Select

            Return myText1

        End Get
        Set(ByVal Value As String)
            _FormatString = Value
        End Set
    End Property

    <Description("The users and/or teams which have privileges to this feild")> _
    <Browsable(True), Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ACTFieldType() As FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal Value As FieldDataType)
            _ACTFieldType = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            ' Shares the backing field of ACTFieldDescriptor, so it reports the descriptor that
            ' RefreshUI cached.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
        End Set
    End Property

    <Category("Custom"), DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), Browsable(True)> _
    Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
        Get
            Return _SpellCheckMode
        End Get
        Set(ByVal value As DevExpress.XtraSpellChecker.SpellCheckMode)
            _SpellCheckMode = value
        End Set
    End Property

    <Description("Is this control bindable to an ACT! field "), _
    Browsable(False)> _
       Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <DefaultValue(True), _
    TypeConverter(GetType(DesignerTypeConverter)), _
     Category("ACT!"), _
     Browsable(False), _
      Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            ' Exposes the Boolean flag as a string for the designer's type converter. True reads
            ' back as "True", and the setter accepts text CBool understands, such as "False" or
            ' "0", but throws InvalidCastException on anything else.
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Handles the binding source's CurrentItemChanged event, which RefreshUI wires up, by running
    ''' RefreshUI again for the new current record.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Formats a Number field's text. Whole values go through Int32 so that integer-only specifiers
    ''' work: with "D6", the text "1234" prints "001234", whereas Decimal would reject "D" with a
    ''' FormatException. The text "12.5" keeps its fraction and, with "N", prints "12.50" under
    ''' en-US.
    ''' </summary>
    Private Function FormatNumericText(ByVal text As String) As String
        Dim numericValue As Decimal = Convert.ToDecimal(text)
        If numericValue = Decimal.Truncate(numericValue) Then Return Convert.ToInt32(numericValue).ToString(Me.FormatString)
        Return numericValue.ToString(Me.FormatString)
    End Function

    ''' <summary>
    ''' Takes one of two paths. With a cached descriptor it only re-reads and formats the current
    ''' value. Otherwise it checks the setup, wires the change handler and resolves the descriptor
    ''' from ACTField through EntityManager, then either shows the value or hides the label when no
    ''' field matches.
    ''' </summary>
    Private Sub RefreshUI(Optional ByVal sender As Object = Nothing)
        Try


            If Not Me.ACTFieldDescriptor Is Nothing Then
                ' With no current record, the previous text and Enabled state are left as they
                ' are.
                If Not EntityBindingSource.Current Is Nothing Then
                    Me.Text = CStr(CType(Me.ACTFieldDescriptor, MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current))
                    ' Formatting is optional, and the raw text is already in place, so a
                    ' conversion exception in the block below leaves that raw text showing.
                    If Me.FormatString <> String.Empty Then
                        Try
                            ' The branch follows the descriptor's own field type; types not
                            ' listed, such as Text, keep the raw value.
                            Select Case CType(Me.ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                Case FieldDataType.Date, FieldDataType.DateReversed, FieldDataType.Time, FieldDataType.Timestamp
                                    Me.Text = Convert.ToDateTime(Me.Text).ToString(Me.FormatString)
                                Case FieldDataType.Double
                                    Me.Text = Convert.ToDouble(Me.Text).ToString(Me.FormatString)
                                Case FieldDataType.Currency
                                    Me.Text = Convert.ToDecimal(Me.Text).ToString(Me.FormatString)
                                Case FieldDataType.Number
                                    ' Text such as "abc", or a whole value beyond the Int32
                                    ' range, fails to convert here and is left unformatted.
                                    Me.Text = FormatNumericText(Me.Text)
                            End Select
                        Catch ex As Exception

                        End Try
                    End If
                    ' Re-enables the label after a value has been read; this does not undo a
                    ' Visible = False set on the lookup path.
                    Me.Enabled = True
                End If
            Else

                ' Without a manager, an empty ACTField means the control is not configured yet and
                ' the method returns quietly. A non-empty ACTField raises an exception, which the
                ' outer Catch logs.
                If EntityManager Is Nothing Then
                    'Do nothing as the form is not assinged yet
                    If ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If
                ElseIf ACTField = String.Empty Then
                Else
                    ' Removing before adding keeps a single subscription however many times this
                    ' path runs. The step is skipped at design time and when no binding source is
                    ' set.
                    If Me.DesignMode = False AndAlso Not EntityBindingSource Is Nothing Then
                        RemoveHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged 'Remove handler
                        AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged 'Re-Add handler
                    End If

                    ' Resolves ACTField against the manager's fields and caches the result in
                    ' ACTFieldDescriptor, so the next call takes the short path above.
                    Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManager)
                    If Not Me.ACTFieldDescriptor Is Nothing Then
                        Me.Text = CStr(CType(Me.ACTFieldDescriptor, MutableEntityFieldDescriptor).GetValue(EntityBindingSource.Current))
                        If Me.FormatString <> String.Empty Then
                            Try
                                Select Case CType(Me.ACTFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                                    Case FieldDataType.Date, FieldDataType.DateReversed, FieldDataType.Time, FieldDataType.Timestamp
                                        Me.Text = Convert.ToDateTime(Me.Text).ToString(Me.FormatString)
                                    Case FieldDataType.Double
                                        Me.Text = Convert.ToDouble(Me.Text).ToString(Me.FormatString)
                                    Case FieldDataType.Currency
                                        Me.Text = Convert.ToDecimal(Me.Text).ToString(Me.FormatString)
                                    Case FieldDataType.Number
                                        Me.Text = FormatNumericText(Me.Text)
                                End Select
                            Catch ex As Exception

                            End Try
                        End If
                    Else

                        ' An unresolved field disables and hides the label, except for names
                        ' starting with "ACTIVITY " or "TBL_ACTIVITY " (trailing space included),
                        ' which leave the label as it is.
                        If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                            Me.Enabled = False
                            Me.Visible = False
                        Else

                        End If

                    End If

                End If
            End If
        Catch ex As Exception
            ' Exceptions from either path end here and are logged with this tag instead of
            ' reaching the property setter or event that triggered the refresh.
            Gallanex.Common.Utilities.LogError.Write(ex, "LabelGallanex:RefreshUI")
        End Try
    End Sub

#End Region

End Class

End Namespace
