' A multiline text box, with scroll bars in both directions, that binds to a custom sub-entity
' field. It uses the same pattern as the folder picker: assigning EntityManager or a change to the
' current binding item runs RefreshUI, which resolves ACTField to a field descriptor once and
' hands it to SetAttributes.ei. Value turns Text into the numeric type picked by ValueType.
' Setting Value writes the text and then runs the required-field check that focus loss also uses.
' KeyUp handles the Ctrl+C and Ctrl+X clipboard shortcuts itself.
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace CustomControls
    <ToolboxBitmap(GetType(TextBox))>
    Public Class TextBoxMultiLineGallanex
        Inherits TextBox

        ''' <summary>
        ''' Numbering starts at 1, so a ValueType of 0 matches no member and Value falls through to
        ''' Case Else, returning Nothing.
        ''' </summary>
        Public Enum ValueTypes
            _Byte = 1
            _Decimal = 2
            _Double = 3
            _Int16 = 4
            _Int32 = 5
            _Int64 = 6
            _SByte = 7 'Short
            _Single = 8 'Float
            _UInt16 = 9
            _UInt32 = 10
            _UInt64 = 11
        End Enum

        <Browsable(False)> Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property
        ''' <summary>
        ''' There are two kinds of "no value". For Byte through Int64, text that will not parse
        ''' gives DBNull.Value; for example, _Int16 with "70000" fails TryParse and returns DBNull.
        ''' For SByte through UInt64, Convert raises on bad input and the catch returns Nothing; for
        ''' example, _UInt16 with "-1" overflows and returns Nothing.
        ''' </summary>
        Public Property Value() As Object
            Get
                ' This reads as (Text = "") = False, so the parsing branch runs only for non-empty
                ' text. Empty text returns Nothing.
                If Me.Text = String.Empty = False Then
                    Try
                        Select Case Me.ValueType
                            Case ValueTypes._Byte
                                ' TryParse only tests the text here. The value itself comes from
                                ' Convert, which parses the same text with the current culture.
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value Else Return If(Byte.TryParse(Me.Text, Nothing), Convert.ToByte(Me.Text), DBNull.Value)
                            Case ValueTypes._Decimal
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value Else Return If(Decimal.TryParse(Me.Text, Nothing), Convert.ToDecimal(Me.Text), DBNull.Value)
                            Case ValueTypes._Double
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value Else Return If(Double.TryParse(Me.Text, Nothing), Convert.ToDouble(Me.Text), DBNull.Value)
                            Case ValueTypes._Int16
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value Else Return If(Int16.TryParse(Me.Text, Nothing), Convert.ToInt16(Me.Text), DBNull.Value)
                            Case ValueTypes._Int32
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value Else Return If(Integer.TryParse(Me.Text, Nothing), Convert.ToInt32(Me.Text), DBNull.Value)
                            Case ValueTypes._Int64
                                If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value Else Return If(Int64.TryParse(Me.Text, Nothing), Convert.ToInt64(Me.Text), DBNull.Value)
                            ' These cases have no TryParse guard. A format or overflow error jumps
                            ' to the catch and gives Nothing.
                            Case ValueTypes._SByte : Return Convert.ToSByte(Me.Text)
                            Case ValueTypes._Single : Return Convert.ToSingle(Me.Text)
                            Case ValueTypes._UInt16 : Return Convert.ToUInt16(Me.Text)
                            Case ValueTypes._UInt32 : Return Convert.ToUInt32(Me.Text)
                            Case ValueTypes._UInt64 : Return Convert.ToUInt64(Me.Text)
                            Case Else : Return Nothing
                        End Select
                    Catch
                        Return Nothing
                    End Try
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Object)
                ' Nothing leaves Text unchanged. DBNull.Value.ToString() is the empty string, so
                ' assigning DBNull clears the box.
                If value IsNot Nothing Then Me.Text = value.ToString
                ' The check runs only when all three are set, because SetErrorProvider resolves
                ' its field descriptor from exactly these.
                If Me.HostFramework IsNot Nothing And Me.EntityDescriptor IsNot Nothing And Me.ACTFieldDescriptor IsNot Nothing Then SetErrorProvider()
            End Set
        End Property
        Public Property ValueType() As ValueTypes
            Get
                Return Me._ValueType
            End Get
            Set(ByVal value As ValueTypes)
                Me._ValueType = value
            End Set
        End Property
        ''' <summary>
        ''' Default size is 200×44. Both scroll bars stay on whatever the text length.
        ''' </summary>
        Public Sub New()
            Me.Multiline = True
            Me.ScrollBars = ScrollBars.Both
            Me.Height = 44
            Me.Width = 200
            ' Create ErrorProvider instance  
            Me._ErrorProvider = New ErrorProvider
            With Me._ErrorProvider
                .SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
                .BlinkRate = 1000
                .BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End With
        End Sub
        Private Sub SetVisibleControls()

        End Sub

        ''' <summary>
        ''' With no explicit ValueType, Value parses Text as Decimal.
        ''' </summary>
        Private _ValueType As ValueTypes = ValueTypes._Decimal
        ''' <summary>
        ''' Filled by SetErrorProvider on first successful resolution and reused after that.
        ''' </summary>
        Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
        Private _ErrorProvider As ErrorProvider
        <Browsable(False)> Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
                ' Clearing the framework detaches the item-changed handler but keeps the binding
                ' source assigned.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property

        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Unlike the folder picker, there is no "CONTACT" case: a Nothing manager is
                ' stored and no refresh runs.
                If value IsNot Nothing Then RefreshUI(Nothing) Else Exit Property
            End Set
        End Property
        <Browsable(False)> Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detach from the old source before replacing it, so only the current source
                ' triggers RefreshUI.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    ' Remove-then-add leaves exactly one handler on the new source.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(False)> Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be set, or a NullReferenceException is raised.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)> Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property
        <Browsable(False)> Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        <Category("ACT!"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        <Browsable(False)> Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to Text and can be overwritten. This class never reads it itself.
        ''' </summary>
        <Browsable(False)> Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property
        ''' <summary>
        ''' The DefaultValue matches the field's initial AsYouType, so the designer writes this
        ''' property only when it has been changed.
        ''' </summary>
        <Category("Custom"), DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), Browsable(True)> Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(value As DevExpress.XtraSpellChecker.SpellCheckMode)
                _SpellCheckMode = value
            End Set
        End Property
        <Browsable(False), Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' Reads the same backing field as ACTFieldDescriptor. Assigning through this property
        ''' leaves that field unchanged.
        ''' </summary>
        <Browsable(False)> Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
            End Set
        End Property
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As Act.Framework.ActFramework
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Text
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing
#Region "WinBackground"

        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        <Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Disabling takes the parent's back colour, so a Parent must exist before False is
                ' assigned.
                If value = False Then Me.BackColor = Me.Parent.BackColor Else Me.BackColor = Color.White
                Me.Invalidate()
            End Set
        End Property
        <Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property
        <Browsable(True), Category("Custom")> Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region
        ''' <summary>
        ''' Validation on focus loss happens only on frmSubEntityItemEditGallanex.
        ''' </summary>
        Private Sub TextBoxMultiLineGallanex_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus
            Try
                ' The same check also runs from the Value setter, through SetErrorProvider.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    Me.SetErrorProvider()

                End If
            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try

        End Sub
        Private Sub SetErrorProvider()
            Try
                ' Clearing before validating removes the icon once the field has been filled in.
                Me._ErrorProvider.SetError(Me, String.Empty)
                ' Resolved lazily from the framework, entity descriptor and field descriptor, then
                ' cached. If it cannot be resolved, no required-field error is ever shown.
                If Me._CustomFieldDescriptor Is Nothing Then Me._CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework,
                    Me.EntityDescriptor, Me.ACTFieldDescriptor)

                If Me._CustomFieldDescriptor IsNot Nothing Then
                    ' Whitespace-only text counts as empty: "  " trims to "" and is flagged on a
                    ' field that does not allow empties.
                    If Me._CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                        Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxMultiLineGallanex_SetErrorProvider")
            End Try

        End Sub
        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' Once a descriptor is held, later item changes skip the lookup entirely.
                If Me.ACTFieldDescriptor IsNot Nothing Then Exit Sub
                If Me.EntityManager Is Nothing Then
                    ' A blank ACTField without a manager is ignored. A named field without a
                    ' manager throws into the catch below, where it is logged.
                    If Me.ACTField = String.Empty Then Exit Sub Else Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
                If Me.ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.ei(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    Me.SetVisibleControls()
                Else
                    ' Unresolved aliases hide and disable the control, except names starting with
                    ' "ACTIVITY " or "TBL_ACTIVITY ", which stay as they are.
                    If Me.ACTField.StartsWith("ACTIVITY ") = False And
                            Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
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
                ' In the designer, every key release is marked handled and none of the shortcut
                ' handling runs.
                If Me.DesignMode Then
                    e.Handled = True
                    Exit Sub
                End If

                ' The box has already pasted at the caret on Ctrl+V, replacing any selection, so
                ' the text is left as it is.
                If (e.KeyCode = Keys.V) And (e.Modifiers = Keys.Control) Then
                    e.Handled = True
                End If
                ' The modifier must be Control alone, so Ctrl+Shift+C is not matched. An empty
                ' selection leaves the clipboard as it was, because Clipboard.SetText rejects an
                ' empty string.
                If (e.KeyCode = Keys.C) And (e.Modifiers = Keys.Control) Then
                    If Me.SelectedText <> String.Empty Then Clipboard.SetText(Me.SelectedText)
                    e.Handled = True
                End If
                ' Cut copies the selection, then rebuilds Text without it. Assigning Text moves
                ' the caret, so the old start is restored afterwards. For example, "abcdef" with
                ' start 2 and length 3 becomes "abf" with the caret at 2.
                If (e.KeyCode = Keys.X) And (e.Modifiers = Keys.Control) Then
                    If Me.SelectedText <> String.Empty Then Clipboard.SetText(Me.SelectedText)
                    Dim start = Me.SelectionStart
                    Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                    Me.SelectionStart = start
                    e.Handled = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub
    End Class
End Namespace
