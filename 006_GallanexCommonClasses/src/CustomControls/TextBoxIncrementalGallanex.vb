' Provides a Windows Forms text box, bound to a field of an ACT! custom sub-entity, that fills
' itself with the next number in sequence or with random text. Assigning EntityManager or moving
' the bound BindingSource to another item runs RefreshUI. RefreshUI resolves the field descriptor
' and calls IncrementValue, which also runs on every text change. When both the box and the stored
' field are empty or "0", GenerateIncrementalText reads the highest existing value from the
' table's view and writes the next value to the current entity and the text. With ACTGenerateOnNew
' off, a "..." button embedded in the box triggers the same generation after a confirmation
' prompt.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports DevExpress.XtraSpellChecker
Imports Gallanex.Common.Data
Imports Gallanex.Common.UI.ImpactControls
Imports Gallanex.Common.Utilities
Imports System.Data
Imports System.Windows.Forms

Namespace CustomControls
    <ToolboxBitmap(GetType(TextBox))>
    Public Class TextBoxIncrementalGallanex
        Inherits TextBox

#Region "Design Time Wizard"
        <Browsable(False)>
        Public Property RunDesignerWizard As Boolean = True

        ''' <summary>
        ''' Works only in the designer: it raises the wizard flag, shows the field picker through
        ''' LoadPreferences, then clears the flag again whatever the outcome.
        ''' </summary>
        Public Sub RunWizard()
            Try
                If DesignMode Then
                    Me.RunDesignerWizard = True
                    Me.LoadPreferences()
                    Me.RunDesignerWizard = False
                End If
            Catch ex As Exception
                LogError.Write(ex, "RunWizard:LoadPreferences")
            End Try
        End Sub

        <Browsable(False)>
        Public Property ColumnName As String = String.Empty

        ''' <summary>
        ''' Shows the custom-field picker limited to Integer fields of the custom table, seeded with
        ''' the current entity and field. OK stores the chosen column name, which ACTFieldDescriptor
        ''' later tries first. Cancel greys the box and returns False. Any exception is logged and
        ''' also gives False.
        ''' </summary>
        Friend Function LoadPreferences() As Boolean
            Try
                Using frm As New wzdSelectCustomField(Me.HostFramework, Me.Preferences, ACTData.ACTTableName.TBL_CUSTOM, FieldDataType.Integer, Me.EntityName, Me.ACTField)

                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ColumnName = frm.GetColumnName
                Else
                    Me.BackColor = Color.LightGray
                    Return False
                End If
                End Using
                RunDesignerWizard = False
                Return True
            Catch ex As Exception
                LogError.Write(ex, "Incremental:LoadPreferences")
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Names the control property that carries the bound field's data, which for this box is
        ''' always its Text.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String
            Get
                Return "Text"
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Selects the numeric type Value converts Text into. The explicit numbers start at 1, so
        ''' an unset or zero value falls to Case Else in Value.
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
        ''' Text converted to the type picked by ValueType. Empty text gives Nothing before any
        ''' conversion runs.
        ''' </summary>
        Public Property Value() As Object
            Get
                If Me.Text = String.Empty Then Return Nothing
                Try
                    Select Case Me.ValueType
                        ' For the six types from Byte to Int64, TryParse only checks that the text
                        ' parses and discards the parsed result. Convert then produces the value,
                        ' and text that fails the check gives DBNull, for example "12a" as _Int32.
                        Case ValueTypes._Byte
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            If Byte.TryParse(Me.Text, 0) Then
                                Return Convert.ToByte(Me.Text)
                            Else
                                Return DBNull.Value
                            End If

                        Case ValueTypes._Decimal
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            If Decimal.TryParse(Me.Text, 0) Then
                                Return Convert.ToDecimal(Me.Text)
                            Else
                                Return DBNull.Value
                            End If
                        Case ValueTypes._Double
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            If Double.TryParse(Me.Text, 0) Then
                                Return Convert.ToDouble(Me.Text)
                            Else
                                Return DBNull.Value
                            End If
                        Case ValueTypes._Int16
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            If Int16.TryParse(Me.Text, 0) Then
                                Return Convert.ToInt16(Me.Text)
                            Else
                                Return DBNull.Value
                            End If

                        Case ValueTypes._Int32
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            If Int32.TryParse(Me.Text, 0) Then
                                Return Convert.ToInt32(Me.Text)
                            Else
                                Return DBNull.Value
                            End If

                        Case ValueTypes._Int64
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            If Int64.TryParse(Me.Text, 0) Then
                                Return Convert.ToInt64(Me.Text)
                            Else
                                Return DBNull.Value
                            End If

                        ' The remaining types convert directly, so bad or out-of-range text throws
                        ' and the Catch returns Nothing, for example "-1" as _UInt16.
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
            End Get
            Set(value As Object)
                ' Assigning Nothing leaves the text unchanged instead of clearing it. Any other
                ' value is shown through its ToString.
                If value Is Nothing Then Exit Property

                Me.Text = value.ToString
            End Set
        End Property
        <Category("Custom"), DefaultValue(ValueTypes._Decimal), Browsable(True)>
        Public Property ValueType As ValueTypes = ValueTypes._Decimal

        ''' <summary>
        ''' Defaults to automatic generation, which matches the constructor leaving the "..." button
        ''' hidden.
        ''' </summary>
        Private _ACTGenerateOnNew As Boolean = True
        <Category("Custom"), Browsable(True), Description("Generate incremental number:  TRUE automatically on 'new', FALSE on button click.")>
        Public Property ACTGenerateOnNew As Boolean
            Get
                Return _ACTGenerateOnNew
            End Get
            Set(value As Boolean)
                btn.Visible = Not value
                _ACTGenerateOnNew = value
            End Set
        End Property

        ''' <summary>
        ''' Number of characters requested from Numbers.GetRandomKeys when ACTGenerateRandomText is
        ''' on.
        ''' </summary>
        <Category("Custom"), DefaultValue(8), Browsable(True), Description("Generate random text length")>
        Public Property ACTGenerateRandomLength As Integer = 8

        <Category("Custom"), DefaultValue(False), Browsable(True), Description("Generate random text")>
        Public Property ACTGenerateRandomText As Boolean = False

        Friend WithEvents btn As New iButton
        ''' <summary>
        ''' Shared, so a handler attached through any instance hears the button clicks of every
        ''' instance.
        ''' </summary>
        Public Shared Event ButtonClick As CustomEventArgs
        Public Delegate Sub CustomEventArgs()

        ''' <summary>
        ''' Cached descriptor used only for the not-empty check, resolved on first validation and
        ''' kept afterwards.
        ''' </summary>
        Private _CustomFieldDescriptor As FieldDescriptor
        Private _ErrorProvider As ErrorProvider

        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName As String = String.Empty '--@Entity name input in the properties window
        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntityDescriptor

        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then RefreshUI(Nothing)
            End Set
        End Property

        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon As Icon
        <Browsable(False)>
        Public Property EntityBitMap As Bitmap

        <Browsable(True), Category("ACT!"), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField As String = String.Empty '--@ACT Field name input in the properties window

        <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity As String = String.Empty
        '-- Private data member storage.
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor '--Field definition as returned by the ACTField name specificed above
        ''' <summary>
        ''' Resolved lazily and cached. The wizard's ColumnName is tried first, then any match on
        ''' ACTField. Without an EntityManager, or when a lookup throws, the cached value, possibly
        ''' Nothing, is returned.
        ''' </summary>
        <Browsable(False)>
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
            Get
                Try
                    If _ACTFieldDescriptor Is Nothing Then
                        If Not EntityManager Is Nothing Then
                            _ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByColumnName(ColumnName, Me.EntityManager)
                        End If
                    End If
                    If _ACTFieldDescriptor Is Nothing Then
                        If Not EntityManager Is Nothing Then
                            _ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, Me.EntityManager)
                        End If

                    End If

                Catch ex As Exception

                End Try
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTFieldType As FieldDataType = FieldDataType.String
        <Category("Custom"), DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), Browsable(True)>
        Public Property SpellCheckMode As SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType


        <Browsable(False), Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable As Boolean = True

        Private _ACTisRemovable As Boolean = True

        ''' <summary>
        ''' Returns only the cached backing field, without the lazy lookup ACTFieldDescriptor
        ''' performs, and the setter discards what is assigned.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        '-- Locking functionality
        Private _isEnabled As Boolean = True

        ''' <summary>
        ''' Needs a Parent when set to False, because a disabled box takes its parent's background
        ''' colour. Enabling always restores white.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value

                If Not value Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        Private _isVisible As Boolean = True
        ''' <summary>
        ''' Stores the flag and repaints. Nothing in this class reads it back.
        ''' </summary>
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        '-- Tooltip functionality
        Private _tooltip As String = String.Empty

        <Browsable(True), Category("Custom")>
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' The button is a square two pixels shorter than the box, placed three pixels in from the
        ''' right edge at y = -1, and starts hidden. The error provider shows a blinking icon at the
        ''' middle right, once per second, when validation fails.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            btn.Text = "..."
            btn.Size = New Size(Me.Height - 2, Me.Height - 2)
            Me.Controls.Add(btn)
            btn.Location = New Point((Width - btn.Width) - 3, -1)
            btn.Visible = False
            btn.BringToFront()
            If Not DesignMode Then
                AddHandler btn.Click, AddressOf btn_Click
            End If

            Me._ErrorProvider = New ErrorProvider
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

        End Sub

        ''' <summary>
        ''' Runs after RefreshUI has a descriptor and a binding source. Its only step is the
        ''' auto-increment check.
        ''' </summary>
        Private Sub SetVisibleControls()
            Me.IncrementValue()
        End Sub

        ''' <summary>
        ''' Generates only when both the visible text and the stored field of the current item are
        ''' empty or "0", and only in automatic mode. This guard also ends the chain started when
        ''' generation sets Text: new text "5" raises TextChanged, IncrementValue runs again, sees
        ''' "5" and stops.
        ''' </summary>
        Private Sub IncrementValue()
            Try
                If Not ACTField Is Nothing Then
                    If Not Me.EntityBindingSource Is Nothing Then

                        If Me.Text = String.Empty Or Me.Text = "0" Then

                            ' A stored Nothing becomes an empty string and anything else is
                            ' trimmed, so "  0 " counts as unset just as "0" does.
                            Dim val As Object = ACTFieldDescriptor.GetValue(DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex))
                            If val = Nothing Then
                                val = String.Empty
                            Else
                                val = val.ToString.Trim
                            End If

                            If val = String.Empty Or val = "0" Then
                                If ACTGenerateOnNew Then Me.GenerateIncrementalText()
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "IncrementValue")
            End Try


        End Sub

        ''' <summary>
        ''' Writes the next value into the bound field of the current item and, on the sequential
        ''' path, into the text. A read-only field is left untouched. Failures, such as a missing
        ''' descriptor or manager, are logged rather than raised.
        ''' </summary>
        Public Sub GenerateIncrementalText()
            Try

                If ACTFieldDescriptor.IsReadOnly Then Exit Sub

                ' Random mode ignores existing data. For integer field types the random keys are
                ' converted to Int32, which throws into the Catch if they are not numeric or do
                ' not fit.
                If ACTGenerateRandomText Then
                    Dim strVal = Numbers.GetRandomKeys(Me.ACTGenerateRandomLength)
                    Select Case ACTFieldDescriptor.ACTFieldType
                        Case FieldDataType.Integer, FieldDataType.Long, FieldDataType.ShortInteger

                            ACTFieldDescriptor.SetValue(DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(strVal))
                        Case Else

                            ACTFieldDescriptor.SetValue(DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), strVal)

                    End Select
                Else

                    Dim strMode As GallanexEnumorators.ACTParentEntityMode = Nothing
                    ' Maps the manager's parent entity to the mode used to name the view. Company,
                    ' History, Opportunity and Schedule map to Companies; Contact maps to
                    ' Contacts; GroupView and Quote map to Custom_Activities. Any other parent
                    ' leaves the mode at its default value.
                    Select Case Me.EntityManager.ManagedEntity.ParentEntity

                        Case Act.Framework.CustomEntities.ParentEntity.Company
                            strMode = GallanexEnumorators.ACTParentEntityMode.Companies
                        Case Act.Framework.CustomEntities.ParentEntity.Contact
                            strMode = GallanexEnumorators.ACTParentEntityMode.Contacts
                        Case Act.Framework.CustomEntities.ParentEntity.GroupView
                            strMode = GallanexEnumorators.ACTParentEntityMode.Custom_Activities
                        Case Act.Framework.CustomEntities.ParentEntity.History
                            strMode = GallanexEnumorators.ACTParentEntityMode.Companies
                        Case Act.Framework.CustomEntities.ParentEntity.Opportunity
                            strMode = GallanexEnumorators.ACTParentEntityMode.Companies
                        Case Act.Framework.CustomEntities.ParentEntity.Quote
                            strMode = GallanexEnumorators.ACTParentEntityMode.Custom_Activities
                        Case Act.Framework.CustomEntities.ParentEntity.Schedule
                            strMode = GallanexEnumorators.ACTParentEntityMode.Companies

                    End Select
                    Dim strTable As String = SQL.GetViewNameCustomTable(Me.EntityManager, strMode, GallanexEnumorators.EntityDataMode.View)
                    ' A null ACTField is treated as empty, and each "]" is doubled so the name
                    ' stays inside its bracket quoting in the generated SQL.
                    Dim strField As String = If(ACTField, String.Empty).Replace("]", "]]")
                    ' The highest existing value comes from the view sorted descending. A text
                    ' column is ordered by length first, so "10" outranks "9". An empty view yields
                    ' DBNull.
                    Dim strOrder As String = "[" & strField & "] DESC"
                    If Array.IndexOf({FieldDataType.Character, FieldDataType.Uppercase, FieldDataType.Lowercase, FieldDataType.InitialCaps}, ACTFieldDescriptor.ACTFieldType) >= 0 Then strOrder = "LEN([" & strField & "]) DESC, " & strOrder
                    Dim highest As Object = SQL.GetHighestValue(Me.HostFramework, "SELECT TOP 1 [" & strField & "] FROM " & strTable & " ORDER BY " & strOrder)
                    ' An empty view therefore starts the sequence from zero, so the first integer
                    ' generated is 1.
                    If highest Is DBNull.Value Then highest = 0

                    ' With no current item, nothing is generated even though the query has already
                    ' run.
                    If Not Me.EntityBindingSource.Current Is Nothing Then
                        Select Case ACTFieldDescriptor.ACTFieldType
                            Case FieldDataType.Integer, FieldDataType.Long
                                ' Integer and Long fields add one to the highest value and store
                                ' the result as Int32; 41 gives 42. Money fields do the same with
                                ' Decimal, so 99.50 gives 100.50. Setting Text re-enters
                                ' IncrementValue, which stops because the text is now non-empty.
                                Dim val = highest + 1
                                ACTFieldDescriptor.SetValue(DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(val))
                                Me.Text = val
                                Me.Value = Convert.ToInt32(val)
                            Case FieldDataType.Money
                                Dim val = highest + 1
                                ACTFieldDescriptor.SetValue(DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToDecimal(val))
                                Me.Text = val
                                Me.Value = Convert.ToDecimal(val)
                            Case Else
                                ' Every other field type, including the text types ordered by
                                ' length above, gets its successor from Numbers.GetNextNumber. The
                                ' result is stored and shown without being set through Value.
                                Dim val = Numbers.GetNextNumber(highest)
                                ACTFieldDescriptor.SetValue(DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), val)
                                Me.Text = val
                        End Select
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GenerateIncrementalText")
            End Try


        End Sub

        ''' <summary>
        ''' Raises the shared ButtonClick to listeners first, then asks for confirmation with No as
        ''' the default button, so pressing Enter does not generate.
        ''' </summary>
        Public Sub btn_Click(sender As Object, e As EventArgs)
            Try
                Dim ce As New Gallanex.Common.Classes.CustomEventArgs
                RaiseEvent ButtonClick()
                If ce.Cancel Then Exit Sub
                If MessageBox.Show("Generate the next number now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Me.GenerateIncrementalText()
                End If
            Catch ex As Exception
                LogError.Write(ex, "txtAttachedTo_ButtonClick")
            End Try
        End Sub

        ''' <summary>
        ''' Validation runs only when the box is hosted in the sub-entity item edit form. On any
        ''' other form, losing focus does nothing.
        ''' </summary>
        Private Sub TextBoxIncrementalGallanex_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
            Try
                If TypeOf (FindForm) Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' Clears any earlier error first, so a field that was filled in since the last check loses
        ''' its icon. It then flags whitespace-only text when the custom field does not allow empty
        ''' values.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                _ErrorProvider.SetError(Me, String.Empty)
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, EntityDescriptor, ACTFieldDescriptor)
                End If
                If Not _CustomFieldDescriptor Is Nothing Then
                    If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxIncrementalGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' Keeps the embedded button pinned three pixels from the right edge whenever the box is
        ''' resized.
        ''' </summary>
        Public Sub MyBase_Resize() Handles Me.Resize
            btn.Location = New Point((Width - btn.Width) - 3, -1)
        End Sub
        Private _HostFramework As ActFramework
        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                _HostFramework = value
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property
        Private _preferences As Preferences_Impact
        ''' <summary>
        ''' Built on first use. When logged on, the workgroup path and current database name select
        ''' the settings; otherwise an empty user and "_Startup" are used. The settings are read
        ''' from the toolkit folder under the shared preference path, and the wizard receives them.
        ''' </summary>
        Private Property Preferences As Preferences_Impact
            Get
                If _preferences Is Nothing Then
                    Dim strUsername = String.Empty
                    Dim strValue = "_Startup"
                    If HostFramework.IsLoggedOn Then
                        strUsername = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                        strValue = HostFramework.CurrentDatabase
                    End If
                    _preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", strUsername, strValue)
                    _preferences.CurrentDatabaseName = strValue
                End If
                Return _preferences
            End Get
            Set(value As Preferences_Impact)
                _preferences = value
            End Set
        End Property

        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Every text change, whether typed, pasted or set by code, reruns the auto-increment
        ''' check, and any exception is passed on to the caller.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                IncrementValue()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' If a descriptor can already be resolved, it only runs the increment check when a binding
        ''' source is present and returns. Otherwise it looks the field up again, applies the
        ''' field's attributes through SetAttributes.ei and runs the check. A field that still
        ''' cannot be found disables and hides the box, except for names starting with "ACTIVITY "
        ''' or "TBL_ACTIVITY ".
        ''' </summary>
        Private Sub RefreshUI(sender As Object)

            Try
                If Not ACTFieldDescriptor Is Nothing Then
                    If EntityBindingSource IsNot Nothing Then
                        SetVisibleControls()
                    End If
                    Exit Sub
                End If

                ' With no manager, an empty ACTField is simply left alone. A named field throws,
                ' and the Catch below logs the error with the field name.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then

                    Else
                        Throw New Exception("Entity Manager name can not be blank: " & "RefreshUI")
                    End If
                Else
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByColumnName(Me.ColumnName, EntityManager)

                    If Not ACTFieldDescriptor Is Nothing Then
                        ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManager)
                    End If
                    If Not ACTFieldDescriptor Is Nothing Then

                        SetAttributes.ei(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                        SetVisibleControls()
                    Else
                        If ACTField.StartsWith("ACTIVITY ") Or ACTField.StartsWith("TBL_ACTIVITY ") Then Exit Sub

                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' In the designer, keys are marked handled and ignored. At run time the clipboard
        ''' shortcuts are handled here on key release.
        ''' </summary>
        Private Sub Text_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
            Try
                If DesignMode Then
                    e.Handled = True
                    Exit Sub
                End If
                ' Ctrl+V replaces the whole text with the clipboard text rather than inserting at
                ' the caret, then moves the caret to the end.
                If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                    Me.Text = Clipboard.GetText()
                    Me.SelectionStart = Me.Text.Length
                    e.Handled = True
                End If
                If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                    If Not Me.SelectedText = String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If
                ' Ctrl+X copies the selection, removes it and puts the caret back where the
                ' selection began. With nothing selected, the text and caret stay as they were.
                If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                    If Not Me.SelectedText = String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    Dim i As Integer = Me.SelectionStart

                    If Not (Me.SelectedText Is Nothing OrElse Me.SelectedText.Length = 0) Then
                        Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                    End If
                    Me.SelectionStart = i
                    e.Handled = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub
    End Class

End Namespace
