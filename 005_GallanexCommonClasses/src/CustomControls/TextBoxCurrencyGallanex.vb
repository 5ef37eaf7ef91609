' Provides a masked text box for currency amounts that binds to a field of an ACT! custom
' sub-entity. Value converts between the displayed currency text and a Double or DBNull, using the
' current culture's symbols and the DecimalDigits count. Assigning EntityManager, or a
' CurrentItemChanged event from the assigned EntityBindingSource, runs RefreshUI, which resolves
' the field descriptor from ACTField and hides the control when no descriptor is found.
' SetErrorProvider flags a required field left blank, both when Value is assigned with all
' descriptors in place and on losing focus inside frmSubEntityItemEditGallanex forms. Key handlers
' filter typed characters and handle paste, copy and cut themselves.
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports System.Globalization
Imports Gallanex.Common.Utilities


Namespace CustomControls
<ToolboxBitmap(GetType(Global.Janus.Windows.GridEX.EditControls.NumericEditBox))> _
Public Class TextBoxCurrencyGallanex : Inherits System.Windows.Forms.MaskedTextBox

    ''' <summary>
    ''' Field metadata that SetErrorProvider looks up once and then reuses; it supplies the
    ''' AllowEmpty rule for the required-field warning.
    ''' </summary>
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    ''' <summary>
    ''' Each control owns its own error provider, created in the constructor and disposed with the
    ''' control.
    ''' </summary>
    Private _ErrorProvider As System.Windows.Forms.ErrorProvider

#Region "Properties"

    ''' <summary>
    ''' Builds a mask of ilength '0' characters, each a required digit in MaskedTextBox mask syntax;
    ''' for example 5 gives "00000", and 0 gives an empty mask.
    ''' </summary>
    Public Sub SetMaxLength(ByVal ilength As Integer)
        Me.Mask = "".PadLeft(ilength, "0"c)
    End Sub

    ''' <summary>
    ''' Name of the property that holds the bound value
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            ' Names Value as the property holding the bound data, for code that binds by property
            ' name.
            Return "Value"
        End Get
    End Property

    ''' <summary>
    ''' Currency as a number, or DBNull when empty or invalid
    ''' </summary>
    <Browsable(False)> _
    Public Property Value() As Object
        Get
            ' An empty box maps to DBNull rather than zero, so a blank amount is stored as no
            ' value.
            If Me.Text = String.Empty Then
                Return System.DBNull.Value
            Else
                ' Strips what the setter's currency format adds: with a "$" symbol, "($1,234.50)"
                ' becomes "(1,234.50)", then "-1,234.50)", then "-1,234.50". The stripped text is
                ' written back to Text, so reading Value changes what the box shows.
                Me.Text = Me.Text.Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol, "").Replace("(", "-").Replace(")", "")
                Try
                    ' Text that held only a currency symbol or parentheses is empty after
                    ' stripping and also yields DBNull.
                    If String.IsNullOrEmpty(Me.Text) Then
                        Return System.DBNull.Value
                    End If

                    Dim sNum = Me.Text
                    Dim test = 0.0
                    ' TryParse uses the current culture and accepts group separators, so
                    ' "-1,234.50" parses to -1234.5; text that fails, such as "1-2", returns
                    ' DBNull instead of throwing.
                    If Double.TryParse(sNum, test) Then
                        Return Convert.ToDouble(Me.Text)

                    Else

                        Return System.DBNull.Value
                    End If
                Catch ex As Exception
                    ' On any unexpected error the box is cleared and the error logged, and the
                    ' caller still gets DBNull.
                    Me.Text = String.Empty
                    LogError.Write(ex, "")
                    Return System.DBNull.Value
                End Try
            End If


        End Get
        Set(ByVal value As Object)
            ' DBNull clears the box; any other value is formatted as currency with DecimalDigits
            ' places, e.g. 1234.5 with 2 digits uses "c2" and shows "$1,234.50" in a culture whose
            ' symbol is "$".
            If value Is System.DBNull.Value Then
                Me.Text = ""
            Else
                Me.Text = Format(value, "c" + DecimalDigits.ToString)
            End If
            ' The required-field check runs only once the framework, entity descriptor and field
            ' descriptor are all set, because SetErrorProvider needs all three to find the field's
            ' metadata.
            If Me.HostFramework Is Nothing = False And Me.EntityDescriptor Is Nothing = False And Me.ACTFieldDescriptor Is Nothing = False Then
                SetErrorProvider()
            End If
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        _ErrorProvider = New System.Windows.Forms.ErrorProvider()
        'Set the alignment of the icon.
        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        'Set the blinking style of the icon.
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
    End Sub
    Private Sub Me_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Releases the error provider created in the constructor together with the control.
        _ErrorProvider.Dispose()
    End Sub
    Private Sub Me_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Typeable characters are the minus sign, digits and the current culture's decimal and
        ' group separators; the currency symbol and parentheses cannot be typed even though the
        ' Value setter produces them.
        Dim CurrAllowdChar As String = ("-0123456789" + Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator + Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator)
        ' Backspace is let through separately; marking any other key as handled suppresses it. The
        ' minus sign is accepted at any position, so Value's TryParse decides whether the result
        ' is a number.
        If CurrAllowdChar.IndexOf(e.KeyChar) = -1 AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub SetVisibleControls()
    End Sub
#End Region

#Region "Backing Stores"

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _HostFramework As ActFramework
    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Defaults the field type to Float, matching the Double that Value returns.
    ''' </summary>
    Private _ACTFieldType As FieldDataType = FieldDataType.Float
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Number of decimal places the Value setter passes to the currency format; 2 unless changed.
    ''' </summary>
    Private _DecimalDigits As Integer = 2

#End Region

#Region "Behavior Method"

    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
            ' Clearing the framework also detaches EntityChanged from the binding source, so
            ' record changes stop triggering RefreshUI.
            If value Is Nothing = True And _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property


    <Browsable(True), _
   Category("ACT!"), _
   TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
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
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            ' Assigning a manager immediately runs RefreshUI to resolve the field descriptor;
            ' assigning Nothing leaves the current descriptor in place.
            If Value Is Nothing = False Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' The previous source is unsubscribed first so the control stops reacting to a source
            ' it no longer uses.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = Value
            If Not Value Is Nothing Then
                ' Removing before adding keeps a single subscription even if the same source is
                ' assigned twice.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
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
            ' Requires EntityDescriptor to be set; otherwise reading this throws a
            ' NullReferenceException.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            _EntityIcon = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

#End Region

#Region "ACT! Framework Properties"

    <ComponentModel.Category("ACT!")> _
    <ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Set the ACT! field to bind to")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property
    <ComponentModel.Category("ACT!")> _
    <ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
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

    <Browsable(False), Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    <ComponentModel.Category("ACT!")> _
    <ComponentModel.Browsable(False)> _
    <TypeConverter(GetType(DesignerTypeConverter)), _
    System.ComponentModel.Description("Can the end-user remove this control from the form."), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

        End Set
    End Property

    <Browsable(False)> _
    Public Property FormatMask() As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)

        End Set
    End Property
#End Region


    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal Value As Boolean)
            _isVisible = Value
        End Set
    End Property
    <Browsable(True), Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value
        End Set
    End Property

    Public Property DecimalDigits() As Integer
        Get
            Return _DecimalDigits
        End Get
        Set(ByVal Value As Integer)
            _DecimalDigits = Value
        End Set
    End Property

#Region "Event Handlers"

    Protected Sub MyBase_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' Selecting everything on entry makes typing replace the whole amount rather than insert
        ' into it.
        Me.SelectAll()
    End Sub
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Resolves ACTFieldDescriptor from the ACTField alias through the entity manager; runs when
    ''' EntityManager is assigned and on each CurrentItemChanged of the binding source.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            '***********************************
            'Adding a case were the fieldDescriptor is already determined
            If (Not Me.ACTFieldDescriptor Is Nothing) Then
                ' Once a descriptor is set it is not looked up again, so later record changes
                ' return here at once.
                Exit Sub
            End If
            '***********************************

            If Me.EntityManager Is Nothing Then
                ' With no manager, a control with an empty ACTField is left alone; one with a
                ' field name raises an exception that the Catch below logs together with the field
                ' name.
                If Me.ACTField = String.Empty Then
                    Exit Sub
                Else
                    Throw New System.Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            End If

            'Find the correct field descriptor
            Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

            If Not Me.ACTFieldDescriptor Is Nothing Then
                SetAttributes.ck(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                SetVisibleControls()
            Else
                ' When the alias matches no descriptor, the control is disabled and hidden, except
                ' for fields whose names start with "ACTIVITY " or "TBL_ACTIVITY ", which keep
                ' their current state.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub
    Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' In the designer the key is swallowed so the clipboard handling below never runs.
            If Me.DesignMode = True Then e.Handled = True : Exit Sub
            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                ' Paste replaces the entire text, not only the selection, with the clipboard text
                ' passed through StripNonNumeric, and moves the caret to the end.
                Me.Text = Global.Gallanex.Common.Utilities.Strings.StripNonNumeric(Clipboard.GetText)
                Me.SelectionStart = Me.Text.Length
                e.Handled = True
            End If
            ' Copy puts only a non-empty selection on the clipboard and leaves the clipboard
            ' untouched otherwise.
            If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                If Me.SelectedText <> String.Empty Then
                    Clipboard.SetText(Me.SelectedText)
                End If
                e.Handled = True
            End If
            If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                If Me.SelectedText <> String.Empty Then
                    Clipboard.SetText(Me.SelectedText)
                End If
                ' The caret position is saved because assigning Text moves it; after removal the
                ' caret returns to where the cut selection began.
                Dim TempPos As Integer = Me.SelectionStart
                If Not Me.SelectedText.Length = 0 Then
                    Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                End If
                Me.SelectionStart = TempPos
                e.Handled = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "Text_KeyUp")
        End Try
    End Sub
    Private Sub TextBoxCurrencyGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Try
            ' The required-field warning on leaving the box is shown only on
            ' frmSubEntityItemEditGallanex forms.
            If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanex Then
                SetErrorProvider()
            End If
        Catch ex As Exception
            LogError.Write(ex, "TextBoxCurrencyGallanex_LostFocus")
        End Try

    End Sub
    ''' <summary>
    ''' Clears any previous error first, so a field that has been filled loses its warning; then
    ''' shows one when the field's metadata disallows empty values and the text is blank or
    ''' whitespace.
    ''' </summary>
    Private Sub SetErrorProvider()
        Try
            _ErrorProvider.SetError(Me, String.Empty)
            If _CustomFieldDescriptor Is Nothing = True Then
                ' The metadata is fetched only while the cache is empty; if the lookup returns
                ' Nothing it is tried again on the next call and no warning is shown.
                _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
            End If

            If Not _CustomFieldDescriptor Is Nothing Then


                If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                    _ErrorProvider.SetError(Me, "Field can not be empty.")
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "TextBoxCurrencyGallanex_SetErrorProvider")
        End Try
    End Sub


End Class
End Namespace
