' Fills one field of an ACT! custom sub-entity with the next number in sequence, or with random
' text, when the current record has none, from inside a WinForms TextBox. Assigning EntityManager
' runs RefreshUI, which resolves the field descriptor from ACTField and then runs IncrementValue.
' Later, each CurrentItemChanged of the binding source and each TextChanged of the box runs
' IncrementValue again. IncrementValue calls GenerateIncrementalText only when both the box and
' the stored value are blank or "0". GenerateIncrementalText reads the highest stored value from
' the entity's SQL view, writes the next value into the current record and shows it. With
' ACTGenerateOnNew off, a small "..." button does the same after a confirmation, and on the
' sub-entity edit form an error icon flags a required field left empty.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Toolkit.CustomEntities.SubEntities
Imports Act.Framework.ToolBoxItems
Imports Act.Framework.Toolkit
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI.ImpactControls
Imports Gallanex.Common.Data
Imports Act.Framework.DataTypes
Imports Gallanex.Common.Views
Imports Gallanex.Common.ControlDesigner

Namespace CustomControls
''' <summary>
''' Uses the stock TextBox toolbox bitmap; the class adds an embedded button, ACT! binding
''' properties and numbering logic to an ordinary TextBox.
''' </summary>
<ToolboxBitmap(GetType(TextBox))>
Public Class TextBoxIncrementalGallanex
    Inherits TextBox

#Region "ACT"

    Public Delegate Sub CustomEventArgs()
    ''' <summary>
    ''' Handlers get no sender or arguments, and the event is Shared, so a subscriber hears clicks
    ''' from every instance of this control and cannot tell which one raised it.
    ''' </summary>
    Public Shared Event ButtonClick As CustomEventArgs
    ''' <summary>
    ''' Shown only when ACTGenerateOnNew is False; its Click is attached by hand in the constructor
    ''' rather than through a Handles clause.
    ''' </summary>
    Friend WithEvents btn As New iButton
    ''' <summary>
    ''' Filled by SetErrorProvider on first use and never refreshed afterwards, so it stays tied to
    ''' the field descriptor that was current at that moment.
    ''' </summary>
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    ''' <summary>
    ''' Created and configured in the constructor; SetErrorProvider sets and clears its message for
    ''' this box only.
    ''' </summary>
    Private _ErrorProvider As ErrorProvider
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds the button as a square two pixels shorter than the box's height at construction and
    ''' pins it 3 pixels in from the right edge. For example, Height 20 and Width 120 give an 18x18
    ''' button at x=99. The button stays hidden until ACTGenerateOnNew is set False, and the error
    ''' provider is prepared here as well.
    ''' </summary>
    Public Sub New()
        btn.Text = "..."
        btn.Size = New Size(Me.Height - 2, Me.Height - 2)
        Me.Controls.Add(btn)
        btn.Location = _
            New Point((Me.Width - btn.Width) - 3, -1)
        btn.Visible = False
        btn.BringToFront()

        If Me.DesignMode Then
            ' Don't do anything at design time     
        Else
            ' The click handler is attached only outside design mode, so a click in a designer
            ' neither prompts nor queries the database.
            AddHandler btn.Click, AddressOf btn_Click
        End If

        _ErrorProvider = New ErrorProvider
        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        ' Together with AlwaysBlink below, the icon keeps blinking once per second for as long as
        ' an error message is set.
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

    End Sub

#End Region

#Region "Variables"

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = FieldDataType.String
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    Private _SpellCheckMode As SpellCheckMode = SpellCheckMode.AsYouType
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

#End Region

#Region "Properties"

    ''' <summary>
    ''' Fixed name of the control property that carries the bound field's value.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property
    ''' <summary>
    ''' Converts Text to the numeric type chosen by ValueType. Empty text gives Nothing. For Byte
    ''' through Int64, text that does not parse gives DBNull.Value. For SByte, Single and the
    ''' unsigned types, a failed conversion throws, is caught and gives Nothing. For example, _Int16
    ''' with "40000" fails TryParse and returns DBNull.Value, while _UInt16 with "-1" throws
    ''' OverflowException and returns Nothing.
    ''' </summary>
    Public Property Value() As Object
        Get
            If Me.Text <> String.Empty Then
                Try

                    Select Case ValueType
                        Case ValueTypes._Byte
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            ' Only the Boolean result of TryParse is used; the parsed number is
                            ' discarded and Convert parses the text a second time.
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
                        ' Any ValueType outside 1 to 11, including the unnamed 0, yields Nothing.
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
        Set(value As Object)
            ' Nothing leaves Text as it is rather than clearing it; any other value goes in
            ' through ToString, which can raise TextChanged and so IncrementValue.
            If value Is Nothing = False Then
                Me.Text = value.ToString
            End If
        End Set
    End Property
    ''' <summary>
    ''' Numbered from 1, so a zero value matches no member and falls to Case Else in Value.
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

    ''' <summary>
    ''' Affects only how Value parses Text; generation decides types from the bound field's
    ''' ACTFieldType instead.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(ValueTypes._Decimal)>
    <Browsable(True)>
    Public Property ValueType() As ValueTypes
#Region "Get"
        Get
            Return _ValueType
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As ValueTypes)
            _ValueType = value
        End Set
#End Region '"Set"
    End Property
    Private _ValueType As ValueTypes = ValueTypes._Decimal
    Private _ACTGenerateRandomText As Boolean = False

    <Category("Custom")>
    <Browsable(True)>
    <Description("Generate incremental number:  TRUE automatically on 'new', FALSE on button click.")>
    Public Property ACTGenerateOnNew() As Boolean
#Region "Get"
        Get
            Return _ACTGenerateOnNew
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Boolean)
            ' The button is the manual alternative, so it is visible exactly when automatic
            ' generation is off.
            btn.Visible = Not value
            _ACTGenerateOnNew = value
        End Set
#End Region '"Set"
    End Property
    Private _ACTGenerateOnNew As Boolean = True
    ''' <summary>
    ''' Passed to Numbers.GetRandomKeys, and only read when ACTGenerateRandomText is True.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(8)>
    <Browsable(True)>
    <Description("Generate random text length")>
    Public Property ACTGenerateRandomLength() As Integer
#Region "Get"
        Get
            Return _ACTGenerateRandomLength
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Integer)
            _ACTGenerateRandomLength = value
        End Set
#End Region '"Set"
    End Property
    Private _ACTGenerateRandomLength As Integer = 8
    ''' <summary>
    ''' When True, GenerateIncrementalText writes random keys instead of querying for the highest
    ''' stored value.
    ''' </summary>
    <Category("Custom")>
    <DefaultValue(False)>
    <Browsable(True)>
    <Description("Generate random text")>
    Public Property ACTGenerateRandomText() As Boolean
#Region "Get"
        Get
            Return _ACTGenerateRandomText
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Boolean)
            _ACTGenerateRandomText = value
        End Set
#End Region '"Set"
    End Property

    <Browsable(False)>
    Public Property HostFramework As ActFramework
#Region "Get"
        Get
            Return _HostFramework
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As ActFramework)
            Me._HostFramework = value
            ' Clearing the framework also detaches EntityChanged, so record changes stop running
            ' RefreshUI, which would pass the missing framework on. And evaluates both operands,
            ' which is harmless because both are plain null tests.
            If value Is Nothing And _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
#End Region '"Set"
    End Property
    Private _HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Stored for the designer; the type converter supplies the list of choices.
    ''' </summary>
    <Browsable(True)>
    <Category("ACT!")>
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    Public Property EntityName As String
#Region "Get"
        Get
            Return Me._EntityName
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As String)
            Me._EntityName = value
        End Set
#End Region '"Set"
    End Property

    <Browsable(True)>
    Public Property EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
#Region "Get"
        Get
            Return _EntityDescriptor
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            Me._EntityDescriptor = value
        End Set
#End Region '"Set"
    End Property

    ''' <summary>
    ''' Assigning a non-null manager is what resolves the field, because RefreshUI looks
    ''' ACTFieldDescriptor up from ACTField. HostFramework, EntityDescriptor and ACTField should
    ''' therefore be set first, since RefreshUI passes them on.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
#Region "Get"
        Get
            Return _EntityManager
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value
            If value Is Nothing = False Then RefreshUI(Nothing)
        End Set
#End Region '"Set"
    End Property

    <Browsable(False)>
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
#Region "Get"
        Get
            Return _EntityBindingSource
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As System.Windows.Forms.BindingSource)
            ' Detaches from the old source before replacing it, and removes before adding on the
            ' new one, so EntityChanged is attached once however often the property is assigned.
            If _EntityBindingSource Is Nothing = False Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Me._EntityBindingSource = value
            If value Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If _EntityBindingSource Is Nothing = False Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
#End Region '"Set"
    End Property

    <Browsable(False)>
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
#Region "Get"
        Get
            Return Me._EntityList
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            Me._EntityList = value
        End Set
#End Region '"Set"
    End Property

    ''' <summary>
    ''' Reads EntityDescriptor directly, so it needs a descriptor to be assigned first.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)>
    Public Property EntityIcon() As System.Drawing.Icon
#Region "Get"
        Get
            Return _EntityIcon
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As System.Drawing.Icon)
            Me._EntityIcon = value
        End Set
#End Region '"Set"
    End Property

    <Browsable(False)>
    Public Property EntityBitMap() As System.Drawing.Bitmap
#Region "Get"
        Get
            Return _EntityBitMap
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As System.Drawing.Bitmap)
            Me._EntityBitMap = value
        End Set
#End Region '"Set"
    End Property

    ''' <summary>
    ''' Alias of the bound field; it is used both to look up the descriptor and as the bracketed
    ''' column name in the generation query.
    ''' </summary>
    <Browsable(True)>
    <Category("ACT!")>
    <TypeConverter(GetType(ACTCustomTableFieldList))>
    <Description("Set the ACT! field to bind to")>
    Public Property ACTField As String
#Region "Get"
        Get
            Return _ACTField
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As String)
            Me._ACTField = value
        End Set
#End Region '"Set"
    End Property

    <Browsable(True)>
    <Category("ACT!")>
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
    <Description("The users and/or teams which have privileges to this feild")>
    Public Property ACTSecurity As String
#Region "Get"
        Get
            Return _ACTSecurity
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As String)
            Me._ACTSecurity = value
        End Set
#End Region '"Set"
    End Property

    ''' <summary>
    ''' Set by RefreshUI. IncrementValue and GenerateIncrementalText cast it to
    ''' MutableEntityFieldDescriptor to read and write the current record.
    ''' </summary>
    <Browsable(False)>
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
#Region "Get"
        Get
            Return _ACTFieldDescriptor
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            Me._ACTFieldDescriptor = value
        End Set
#End Region '"Set"
    End Property

    <Browsable(False)>
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
#Region "Get"
        Get
            Return _ACTFieldType
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Act.Framework.Database.FieldDataType)
            Me._ACTFieldType = value
        End Set
#End Region '"Set"
    End Property

    <Category("Custom")>
    <DefaultValue(SpellCheckMode.AsYouType)>
    <Browsable(True)>
    Public Property SpellCheckMode() As SpellCheckMode

#Region "Get"
        Get
            Return _SpellCheckMode
        End Get
#End Region '"Get"

#Region "Set"
        Set(value As SpellCheckMode)
            _SpellCheckMode = value
        End Set
#End Region '"Set"

    End Property

    <Browsable(False)>
    <Description("Is this control bindable to an ACT! field ")>
    Public Property ACTBindable() As Boolean
#Region "Get"
        Get
            Return _ACTBindable
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As Boolean)
            Me._ACTBindable = value
        End Set
#End Region '"Set"
    End Property

    ''' <summary>
    ''' String in the designer, Boolean in storage. Get returns "True" or "False", and Set converts
    ''' the text back, which throws InvalidCastException for any other text.
    ''' </summary>
    <Category("ACT!")>
    <DefaultValue(True)>
    <Browsable(False)>
    <Description("Can the end-user remove this control from the form.")>
    <TypeConverter(GetType(DesignerTypeConverter))>
    Public Property ACTisRemovable() As String
#Region "Get"
        Get
            Return _ACTisRemovable
        End Get
#End Region '"Get"
#Region "Set"
        Set(value As String)
            _ACTisRemovable = value
        End Set
#End Region '"Set"
    End Property

    ''' <summary>
    ''' Returns the same descriptor as ACTFieldDescriptor; its setter does nothing, so assignments
    ''' must go through ACTFieldDescriptor.
    ''' </summary>
    <Browsable(False)>
    Public Property FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set
        End Set
    End Property

#Region "Border"

    ''' <summary>
    ''' Only restyles the box and does not change Enabled. False copies the parent's BackColor, so
    ''' the control needs a Parent; True restores white.
    ''' </summary>
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(value As Boolean)
            _isEnabled = value
            If value = False Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True)>
    <Category("Custom")>
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each text change rechecks whether a number is needed. When GenerateIncrementalText sets Text
    ''' itself, the new text is no longer blank or "0", so the nested IncrementValue stops at its
    ''' first test and no loop forms.
    ''' </summary>
    Private Sub Me_Changed() Handles Me.TextChanged
        Try
            IncrementValue()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Handles three cases. If a descriptor is already resolved, it only reruns the numbering
    ''' check. If there is no manager, a non-empty ACTField is an error. Otherwise it looks the
    ''' descriptor up by alias, passes it to SetAttributes.ck and runs the numbering check. Every
    ''' exception, including the one thrown here, is caught and logged, so callers never see it.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If ACTFieldDescriptor Is Nothing = False Then
                If EntityBindingSource Is Nothing = False Then
                    SetVisibleControls()
                End If
                Return

            ElseIf EntityManager Is Nothing Then
                If ACTField = String.Empty Then
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
                Return

            Else
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                If ACTFieldDescriptor Is Nothing = False Then
                    SetAttributes.ck(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' Aliases starting with "ACTIVITY " or "TBL_ACTIVITY " keep the box as it is
                    ' even without a descriptor; any other unresolved alias hides and disables the
                    ' box.
                    If (ACTField.StartsWith("ACTIVITY ") = False) And (ACTField.StartsWith("TBL_ACTIVITY ") = False) Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try

    End Sub
    ''' <summary>
    ''' CurrentItemChanged handler: moving to another record or editing the current one reruns
    ''' RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Runs after the key is released and reacts only to Ctrl with no other modifier. Paste
    ''' replaces the whole text with the clipboard text and puts the caret at the end, rather than
    ''' inserting at the caret.
    ''' </summary>
    Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try

            If Me.DesignMode Then
                ' Don't do anything at design time     
                e.Handled = True
                Exit Sub
            End If

            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                Me.Text = Clipboard.GetText
                Me.SelectionStart = Me.Text.Length
                e.Handled = True
            End If
            If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                If Me.SelectedText <> String.Empty Then
                    Clipboard.SetText(Me.SelectedText)
                End If
                e.Handled = True
            End If
            ' Cut copies the selection, then removes it and puts the caret back where the
            ' selection began. For example, "AB123" with "B1" selected (start 1, length 2) becomes
            ' "A23" with the caret at 1.
            If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                If Me.SelectedText <> String.Empty Then
                    Clipboard.SetText(Me.SelectedText)
                End If
                Dim varStartPosition As Integer = Me.SelectionStart
                ' Length serves as the condition here, so any non-zero selection is removed.
                If Me.SelectedText.Length Then Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                Me.SelectionStart = varStartPosition
                e.Handled = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "Text_KeyUp")
        End Try
    End Sub

    ''' <summary>
    ''' Called by RefreshUI after the descriptor is known; it only runs the numbering check.
    ''' </summary>
    Private Sub SetVisibleControls()
        IncrementValue()
    End Sub
    ''' <summary>
    ''' Generates only when all four conditions hold: a binding source is set, the box shows blank
    ''' or "0", the current record's trimmed stored value is also blank or "0", and ACTGenerateOnNew
    ''' is True. Checking the stored value as well keeps a record that already has a number from
    ''' being renumbered while the box is still empty.
    ''' </summary>
    Private Sub IncrementValue()

        Try

            If ACTField Is Nothing = False Then
                If EntityBindingSource Is Nothing = False Then
                    If Me.Text = String.Empty Or Me.Text = "0" Then
                        ' Needs ACTFieldDescriptor to be resolved; when it is Nothing, the call
                        ' throws, the error is logged and nothing is generated.
                        Dim varValue As Object = CType(ACTFieldDescriptor, MutableEntityFieldDescriptor).GetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex))
                        ' Nothing becomes an empty string, so a missing value and a blank one both
                        ' count as unset.
                        If varValue = Nothing Then varValue = String.Empty Else varValue = varValue.ToString.Trim

                        If (varValue = String.Empty Or varValue = "0") Then
                            If ACTGenerateOnNew Then
                                GenerateIncrementalText()
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "IncrementValue")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a new value for the bound field into the current record and leaves read-only fields
    ''' alone. Random mode writes keys of ACTGenerateRandomLength characters. Otherwise it reads the
    ''' highest stored value from the entity's view, then writes the next value to the record and
    ''' shows it in the box. Errors are logged, not thrown.
    ''' </summary>
    Public Sub GenerateIncrementalText()
        Try


            If (CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor)).IsReadOnly Then Exit Sub

            If ACTGenerateRandomText Then

                Dim varText As String = Numbers.GetRandomKeys(ACTGenerateRandomLength)

                ' Numeric field types take the random text through Convert.ToInt32, so it must be
                ' digits within Int32 range, or the conversion throws and nothing is written. This
                ' branch writes only to the record and does not set Text.
                Select Case CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                    Case FieldDataType.Int16, FieldDataType.Int32, FieldDataType.Int64, FieldDataType.Double, FieldDataType.Decimal
                        CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(varText))
                    Case Else
                        CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), varText)
                End Select
            Else
                ' Chooses the view to query from the manager's parent entity. Contact and
                ' DetailGroup map to themselves, OpportunityProduct maps to Opportunity, and
                ' Company, NoParent, Opportunity and ProductGroup all use Company. Any other
                ' parent keeps 0.
                Dim varParentEntityMode As GallanexEnumorators.ACTParentEntityMode = 0
                Select Case (Me.EntityManager.ManagedEntity.ParentEntity)
                    Case ParentEntity.Company : varParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Company
                    Case ParentEntity.Contact : varParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Contact
                    Case ParentEntity.DetailGroup : varParentEntityMode = GallanexEnumorators.ACTParentEntityMode.DetailGroup
                    Case ParentEntity.NoParent : varParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Company
                    Case ParentEntity.Opportunity : varParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Company
                    Case ParentEntity.OpportunityProduct : varParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Opportunity
                    Case ParentEntity.ProductGroup : varParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Company
                End Select

                ' Get the highest Invoice Number and increment
                Dim varTableName As String = SQL.GetViewNameCustomTable(EntityManager, varParentEntityMode, GallanexEnumorators.EntityDataMode.Basic)
                ' Takes the largest stored value of the bound column from the entity's view. Any
                ' "]" in the field alias is doubled so the alias stays one bracketed identifier.
                ' A text column is ordered by length first, then by text, so "10" ranks above
                ' "9". Other columns use their own sort order.
                Dim varOrderBy As String = "[" & Replace(Me.ACTField, "]", "]]") & "] DESC"
                ' For example, alias "Inv No" on a String field gives ORDER BY LEN([Inv No]) DESC,
                ' [Inv No] DESC.
                If Array.IndexOf({FieldDataType.Character, FieldDataType.Uppercase, FieldDataType.Lowercase, FieldDataType.InitialCaps, FieldDataType.String}, CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType) >= 0 Then varOrderBy = "LEN([" & Replace(Me.ACTField, "]", "]]") & "]) DESC, " & varOrderBy
                ' The view name goes into the query as returned, without added brackets. A DBNull
                ' result becomes 0, so an Int32 field whose top value is NULL gets 1.
                Dim varHigestInvoiceNumber As Object = SQL.GetHighestValue(HostFramework, "SELECT TOP 1 [" & Replace(Me.ACTField, "]", "]]") & "] FROM " & varTableName & " ORDER BY " & varOrderBy)
                If varHigestInvoiceNumber Is DBNull.Value Then varHigestInvoiceNumber = 0
                ' With no current record nothing is written or shown, although the query has
                ' already run.
                If Me.EntityBindingSource.Current Is Nothing = False Then

                    Select Case CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                        ' Int16 fields are also written as Int32. The addition is late bound on
                        ' Object, so a highest value of 41 gives 42, which is stored on the
                        ' record, shown as "42" and then passed again through Value.
                        Case FieldDataType.Int16, FieldDataType.Int32
                            Dim varValue As Object = varHigestInvoiceNumber + 1
                            CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(varValue))
                            Me.Text = varValue
                            Me.Value = Convert.ToInt32(varValue)
                        Case FieldDataType.Int64
                            Dim varValue As Object = varHigestInvoiceNumber + 1
                            CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt64(varValue))
                            Me.Text = varValue
                            Me.Value = Convert.ToInt64(varValue)

                        ' The late-bound addition keeps the fraction, so a highest value of 41.5
                        ' gives 42.5.
                        Case FieldDataType.Decimal
                            Dim varValue As Object = varHigestInvoiceNumber + 1
                            CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToDecimal(varValue))
                            Me.Text = varValue
                            Me.Value = Convert.ToDecimal(varValue)

                        ' Text types and every other type, Double included, take the string that
                        ' Numbers.GetNextNumber returns for the highest value and store it as
                        ' text.
                        Case Else
                            Dim varValue As String = Numbers.GetNextNumber(varHigestInvoiceNumber)
                            CType(ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), varValue)
                            Me.Text = varValue
                    End Select

                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GenerateIncrementalText")
        End Try
    End Sub

    ''' <summary>
    ''' Raises the shared ButtonClick with no arguments, then checks arg.Cancel before asking for
    ''' confirmation. No is the default button, and only Yes runs GenerateIncrementalText.
    ''' </summary>
    Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim arg As New Gallanex.Common.Classes.CustomEventArgs
            RaiseEvent ButtonClick()

            If arg.Cancel = False Then
                If MessageBox.Show("Generate the next number now?", "Gallanex.UI.Impact.v11", _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    GenerateIncrementalText()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "txtAttachedTo_ButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Validates only when the control sits on a frmSubEntityItemEditGallanex form; elsewhere,
    ''' losing focus does nothing.
    ''' </summary>
    Private Sub TextBoxIncrementalGallanex_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LostFocus
        Try

            If Me.FindForm Is Nothing Then Exit Sub
            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex = False Then Exit Sub
            SetErrorProvider()
        Catch ex As Exception
            LogError.Write(ex, "DropDownListGallanex_LostFocus")
        End Try
    End Sub
    ''' <summary>
    ''' Clears any previous message first, so the icon disappears once the field is filled. Text
    ''' made only of spaces counts as empty.
    ''' </summary>
    Private Sub SetErrorProvider()
        Try
            _ErrorProvider.SetError(Me, String.Empty)

            ' Resolved once and cached; later calls reuse it even if ACTFieldDescriptor has
            ' changed since.
            If _CustomFieldDescriptor Is Nothing Then _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
            If _CustomFieldDescriptor Is Nothing = False Then
                If (_CustomFieldDescriptor.AllowEmpty = False) And (Me.Text.Trim = "") Then _ErrorProvider.SetError(Me, "Field can not be empty.")
            End If
        Catch ex As Exception
            LogError.Write(ex, "TextBoxIncrementalGallanex_LostFocus")
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the button 3 pixels in from the right edge as the box resizes. Its size stays as set
    ''' in the constructor, so a taller box does not enlarge it.
    ''' </summary>
    Public Sub MyBase_Resize() Handles MyBase.Resize
        btn.Location = _
            New Point((Me.Width - btn.Width) - 3, -1)
    End Sub

#End Region

End Class
End Namespace
