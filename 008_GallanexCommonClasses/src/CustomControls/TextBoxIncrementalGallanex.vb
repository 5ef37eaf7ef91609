' A TextBox that fills a bound custom-entity field with a generated value: either a random key or
' the next number after the highest value already stored in that field. It is wired up through
' ACTField, EntityBindingSource and EntityManager. Setting EntityManager, or a change of the
' binding source's current item, runs RefreshUI, which resolves the field descriptor and then
' calls IncrementValue. IncrementValue generates automatically only for a blank record when
' ACTGenerateOnNew is True; otherwise the embedded "..." button asks before generating. Value
' converts the text to the chosen ValueType, and losing focus flags an empty required field with
' an error icon.
Imports ComponentModel = System.ComponentModel
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel
Imports System.Drawing.Design
Imports _ComponentEditors = Gallanex.UI.Designer.v5
Imports _Utilities = Gallanex.Common.Utilities

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(TextBox))> _
Public Class TextBoxIncrementalGallanex
    Inherits TextBox
#Region "ACT! PROPERTIES"
    ''' <summary>
    ''' Always returns "Text", naming the control property that carries the bound value; it is
    ''' hidden from the property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property
    ''' <summary>
    ''' The getter returns Nothing for empty text. For Byte, Decimal, Double and the signed Int
    ''' types, the text is test-parsed first, and unparsable text gives DBNull.Value. For the other
    ''' types, Convert is called directly, and a failure reaches the Catch and gives Nothing.
    ''' Example: "70000" as _Int16 fails TryParse and gives DBNull.Value, while "70000" as _UInt16
    ''' overflows in Convert and gives Nothing. Both parsers use the current culture.
    ''' </summary>
    Public Property Value() As Object
        Get
            If Text <> String.Empty Then
                Try
                    Select Case ValueType
                        Case ValueTypes._Byte
                            If String.IsNullOrEmpty(Text) Then
                                Return DBNull.Value
                            End If
                            ' Only the success flag of TryParse is used; the throwaway variable is
                            ' discarded and the text is parsed again by Convert.
                            If Byte.TryParse(Text, New Byte) Then
                                Return Convert.ToByte(Text)
                            End If
                            Return DBNull.Value
                        Case ValueTypes._Decimal
                            If String.IsNullOrEmpty(Text) Then
                                Return DBNull.Value
                            End If
                            If Decimal.TryParse(Text, New Decimal) Then
                                Return Convert.ToDecimal(Text)
                            End If
                            Return DBNull.Value
                        Case ValueTypes._Double
                            If String.IsNullOrEmpty(Text) Then
                                Return DBNull.Value
                            End If
                            If Double.TryParse(Text, New Double) Then
                                Return Convert.ToDouble(Text)
                            End If
                            Return DBNull.Value
                        Case ValueTypes._Int16
                            If String.IsNullOrEmpty(Text) Then
                                Return DBNull.Value
                            End If
                            If Int16.TryParse(Text, New Int16) Then
                                Return Convert.ToInt16(Text)
                            End If
                            Return DBNull.Value
                        Case ValueTypes._Int32
                            If String.IsNullOrEmpty(Text) Then
                                Return DBNull.Value
                            End If
                            If Int32.TryParse(Text, New Int32) Then
                                Return Convert.ToInt32(Text)
                            End If
                            Return DBNull.Value
                        Case ValueTypes._Int64
                            If String.IsNullOrEmpty(Text) Then
                                Return DBNull.Value
                            End If
                            If Int64.TryParse(Text, New Int64) Then
                                Return Convert.ToInt64(Text)
                            End If
                            Return DBNull.Value
                        Case ValueTypes._SByte
                            ' These five types have no pre-check, so bad or out-of-range text
                            ' throws and ends in the Catch below, returning Nothing rather than
                            ' DBNull.Value.
                            Return Convert.ToSByte(Text)
                        Case ValueTypes._Single
                            Return Convert.ToSingle(Text)
                        Case ValueTypes._UInt16
                            Return Convert.ToUInt16(Text)
                        Case ValueTypes._UInt32
                            Return Convert.ToUInt32(Text)
                        Case ValueTypes._UInt64
                            Return Convert.ToUInt64(Text)
                        ' Reached for a ValueType outside the enum, such as 0.
                        Case Else
                            Return Nothing
                    End Select
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
            Return Nothing
        End Get
        Set(ByVal value As Object)
            ' Assigning Nothing leaves the current text unchanged; any other value is stored as
            ' its ToString text.
            If value IsNot Nothing Then Text = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' The DefaultValue attribute matches the initialiser, so the designer writes this property out
    ''' only when it differs from _Decimal.
    ''' </summary>
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("Custom"), _
    ComponentModel.DefaultValue(ValueTypes._Decimal)> _
    Public Property ValueType As ValueTypes = ValueTypes._Decimal
    ''' <summary>
    ''' Members start at 1, so a zero ValueTypes value matches no member and falls to Case Else in
    ''' Value.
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
    ''' Setting this property is the only place that changes the button's visibility. The
    ''' constructor hides the button, so while the value stays at its default of True, the button
    ''' stays hidden.
    ''' </summary>
    <ComponentModel.Browsable(True), _
    ComponentModel.Category("Custom"), _
    ComponentModel.Description("Generate incremental number:  TRUE automatically on 'new', FALSE on button click.")> _
    Public Property ACTGenerateOnNew() As Boolean
        Get
            Return _ACTGenerateOnNew
        End Get
        Set(ByVal value As Boolean)
            btn.Visible = Not value
            _ACTGenerateOnNew = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to Numbers.GetRandomKeys as the key length when ACTGenerateRandomText is True.
    ''' </summary>
    <ComponentModel.Description("Generate random text length"), _
    ComponentModel.DefaultValue(8), _
    ComponentModel.Category("Custom"), _
    ComponentModel.Browsable(True)> _
    Public Property ACTGenerateRandomLength As Integer = 8
    ''' <summary>
    ''' When True, GenerateIncrementalText stores a random key instead of querying for the highest
    ''' value.
    ''' </summary>
    <ComponentModel.Browsable(True), _
    ComponentModel.Description("Generate random text"), _
    ComponentModel.Category("Custom"), _
    ComponentModel.DefaultValue(False)> _
    Public Property ACTGenerateRandomText() As Boolean = False


    ''' <summary>
    ''' A child button drawn inside the text box. Its Click handler is attached with AddHandler in
    ''' the constructor, not with a Handles clause.
    ''' </summary>
    Friend WithEvents btn As Button = New Button
    Public Delegate Sub CustomEventArgs()
    ''' <summary>
    ''' Because the event is Shared, one subscription hears the button of every instance, and the
    ''' handler receives no arguments.
    ''' </summary>
    Public Shared Event ButtonClick As CustomEventArgs
#End Region
#Region "INIT"
    ''' <summary>
    ''' The button is sized once, from the text box height at construction time; later resizes only
    ''' move it.
    ''' </summary>
    Sub New()
        btn.Text = "..."
        btn.Size = New Size(Me.Height - 2, Me.Height - 2)
        Me.Controls.Add(btn)
        btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        btn.Visible = False
        Me.btn.BringToFront()
        If Me.DesignMode = False Then
            AddHandler btn.Click, AddressOf btn_Click
        End If
        ' The error icon sits to the right of the box and blinks once a second for as long as an
        ' error text is set.
        _ErrorProvider = New ErrorProvider
        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
    End Sub
#End Region
#Region "ACT PRIVATE FIELDS"
    ''' <summary>
    ''' The default of True matches the automatic-generation path in IncrementValue.
    ''' </summary>
    Private _ACTGenerateOnNew As Boolean = True
    Private _EntityName As String = String.Empty
    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
#End Region
#Region "ACT PRIVATE VARIABLES"
    Private _ErrorProvider As ErrorProvider
    ''' <summary>
    ''' Looked up lazily by SetErrorProvider on the first focus loss, then reused.
    ''' </summary>
    Private _CustomFieldDescriptor As Database.FieldDescriptor
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _HostFramework As Act.Framework.ActFramework
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

#End Region
#Region "FUNCTIONS"
    ''' <summary>
    ''' Generation is the only work done here.
    ''' </summary>
    Private Sub SetVisibleControls()
        IncrementValue()
    End Sub
    ''' <summary>
    ''' Generates a value only when every guard passes: a field name and binding source exist, the
    ''' box shows "" or "0", and the current record's stored value is also blank or "0". A record
    ''' that already holds a number is therefore never renumbered, even if its box is cleared.
    ''' </summary>
    Private Sub IncrementValue()
        Try
            If ACTField IsNot Nothing Then
                If EntityBindingSource IsNot Nothing Then
                    If Text = String.Empty Or Text = "0" Then
                        Dim source As CustomSubEntityGallanex = CType(EntityBindingSource.Current, CustomSubEntityGallanex)
                        ' The stored value in the current record is checked as well as the box
                        ' text, because the box may be empty while the record already holds a
                        ' value.
                        Dim testValue As Object = ACTFieldDescriptor.GetValue(source)

                        ' A null stored value becomes an empty string, and other values become
                        ' trimmed text, so " 0 " counts the same as "0".
                        If testValue = Nothing Then
                            testValue = String.Empty
                        Else
                            testValue = testValue.ToString.Trim
                        End If
                        If (testValue = String.Empty Or testValue = "0") AndAlso ACTGenerateOnNew Then
                            GenerateIncrementalText()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors such as a current item that is not a CustomSubEntityGallanex are logged and
            ' not rethrown, so a failed check leaves the box unchanged.
            _Utilities.LogError.Write(ex, "IncrementValue")
        End Try
    End Sub
    ''' <summary>
    ''' In random mode it writes a random key into the current record. Otherwise it queries the
    ''' custom table's view for the highest stored value of ACTField and writes the next value after
    ''' it, both to the record and to the box text.
    ''' </summary>
    Public Sub GenerateIncrementalText()
        Try
            If Me.ACTGenerateRandomText Then
                ' The random branch writes only to the entity; the box text is not set here.
                Dim r As String = Numbers.GetRandomKeys(Me.ACTGenerateRandomLength)
                With CType(Me.ACTFieldDescriptor, CustomEntityFieldDescriptor)
                    Select Case .ACTFieldType
                        ' For these field types the key is stored as an Int32. Convert.ToInt32
                        ' throws unless the key is digit text within Int32 range, and the Catch
                        ' then logs the exception and nothing is stored.
                        Case CType(7, Database.FieldDataType), CType(8, Database.FieldDataType), CType(9, Database.FieldDataType), CType(15, Database.FieldDataType)
                            .SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(r))
                        Case Else
                            .SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), r)

                    End Select
                End With
            Else
                ' ParMode starts at 0, and any ParentEntity value not listed below leaves it at 0
                ' when the view name is built.
                Dim ParMode As GallanexEnumorators.ACTParentEntityMode = 0
                Select Case Me.EntityManager.ManagedEntity.ParentEntity
                    Case CType(1, Act.Framework.CustomEntities.ParentEntity)
                        ParMode = GallanexEnumorators.ACTParentEntityMode.Opportunities
                    Case CType(4, Act.Framework.CustomEntities.ParentEntity)
                        ParMode = GallanexEnumorators.ACTParentEntityMode.Leads
                    Case CType(2, Act.Framework.CustomEntities.ParentEntity)
                        ParMode = GallanexEnumorators.ACTParentEntityMode.Contacts
                    Case CType(5, Act.Framework.CustomEntities.ParentEntity)
                        ParMode = GallanexEnumorators.ACTParentEntityMode.Opportunities
                    Case CType(3, Act.Framework.CustomEntities.ParentEntity)
                        ParMode = GallanexEnumorators.ACTParentEntityMode.Opportunities
                    Case CType(6, Act.Framework.CustomEntities.ParentEntity)
                        ParMode = GallanexEnumorators.ACTParentEntityMode.Leads
                    Case CType(7, Act.Framework.CustomEntities.ParentEntity)
                        ParMode = GallanexEnumorators.ACTParentEntityMode.Opportunities
                End Select

                ' The view name depends on the entity manager, the parent mode chosen above and
                ' the data mode passed here.
                Dim view As String = SQL.GetViewNameCustomTable(Me.EntityManager, ParMode, CType(2, GallanexEnumorators.EntityDataMode))

                'GET HIGHEST VALUE FROM A FIELD IN A CUSTOM TABLE.
                Dim fieldName As String = Me.ACTField.Replace("]", "]]")
                ' Doubling "]" keeps the field name inside its bracket quoting. TOP 1 with a
                ' descending sort returns the highest stored value. The view name is inserted as
                ' returned.
                ' A text column is ordered by length first, then by text, so "10" ranks above
                ' "9".
                Dim orderBy As String = "[" & fieldName & "] DESC"
                ' Non-text field types are sorted on the column alone.
                If Array.IndexOf({Database.FieldDataType.Character, Database.FieldDataType.Uppercase, Database.FieldDataType.Lowercase, Database.FieldDataType.InitialCaps}, CType(Me.ACTFieldDescriptor, CustomEntityFieldDescriptor).ACTFieldType) >= 0 Then orderBy = "LEN([" & fieldName & "]) DESC, " & orderBy
                Dim result As Object = SQL.GetHighestValue(Me.HostFramework, "SELECT TOP 1 [" & fieldName & "] FROM " & view & " ORDER BY " & orderBy)
                ' An empty query result becomes 0 here, so both numeric branches below then store
                ' 1.
                If result Is DBNull.Value Then
                    result = 0
                End If

                ' With no current record nothing is written, although the query has already run.
                If EntityBindingSource.Current IsNot Nothing Then
                    With CType(Me.ACTFieldDescriptor, CustomEntityFieldDescriptor)
                        Select Case .ACTFieldType
                            Case CType(7, Database.FieldDataType), CType(8, Database.FieldDataType)
                                ' Example: a highest stored value of 41 stores 42 as an Int32 and
                                ' shows "42" in the box.
                                Dim newValue As Object = result + 1
                                .SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(newValue))
                                ' Setting Text raises TextChanged and so reruns IncrementValue,
                                ' but the box now holds "42" rather than "" or "0", so no second
                                ' generation starts.
                                Me.Text = newValue
                                Me.Value = Convert.ToInt32(newValue)
                            ' Same as the branch above, except the new value is stored as a
                            ' Decimal.
                            Case CType(9, Database.FieldDataType)
                                Dim newValue As Object = result + 1
                                .SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToDecimal(newValue))
                                Me.Text = newValue
                                Me.Value = Convert.ToDecimal(newValue)
                            Case Else
                                ' For every other field type, the next text value is left to
                                ' Numbers.GetNextNumber, which receives the highest stored value,
                                ' or 0 when none was found.
                                Dim r As String = Numbers.GetNextNumber(result)
                                .SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), r)
                                Me.Text = r
                        End Select
                    End With
                End If
            End If
        Catch ex As Exception
_Utilities.LogError.Write(ex, "GenerateIncrementalText")
        End Try
    End Sub

    ''' <summary>
    ''' Raises the shared ButtonClick event and then asks for confirmation before generating.
    ''' </summary>
    Public Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim c As New Gallanex.Common.Classes.CustomEventArgs
            RaiseEvent ButtonClick()
            If c.Cancel Then
                Exit Sub
            End If
            ' Button2 ("No") is the default, so pressing Enter declines and no number is
            ' generated.
            If MessageBox.Show("Generate the next number now?", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                'OK TO CARRY ON.
                GenerateIncrementalText()
            End If
        Catch ex As Exception
            _Utilities.LogError.Write(ex, "txtAttachedTo_ButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' The empty-field check runs only when the control is hosted on an
    ''' frmSubEntityItemEditGallanex form.
    ''' </summary>
    Private Sub TextBoxIncrementalGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            If Me.FindForm IsNot Nothing AndAlso TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                SetErrorProvider()
            End If
        Catch ex As Exception
            LogError.Write(ex, "DropDownListGallanex_LostFocus")
        End Try
    End Sub
    ''' <summary>
    ''' Clears any earlier error first, so a field that has since been filled loses its icon. An
    ''' error is then set only when the field descriptor disallows empty values and the trimmed text
    ''' is blank; "   " counts as empty.
    ''' </summary>
    Private Sub SetErrorProvider()
        Try
            _ErrorProvider.SetError(Me, String.Empty)
            If _CustomFieldDescriptor Is Nothing Then
                _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, ACTFieldDescriptor)
            End If

            If Not _CustomFieldDescriptor Is Nothing Then
                If Not _CustomFieldDescriptor.AllowEmpty And Me.Text.Trim = "" Then
                    _ErrorProvider.SetError(Me, "Field can not be empty.")
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "TextBoxIncrementalGallanex_LostFocus")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the button 3 pixels in from the right edge whenever the width changes. The button's
    ''' height is not recalculated.
    ''' </summary>
    Public Sub MyBase_Resize() Handles MyBase.Resize
        btn.Location = New Point(Me.Width - btn.Width - 3, -1)
    End Sub
#End Region
#Region "ACT PROPERTIES"
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            ' Clearing the framework detaches the record-change handler while keeping the binding
            ' source, so moving to another record no longer calls RefreshUI.
            _HostFramework = value
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    <Category("ACT!"), _
    Browsable(True), _
    ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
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
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Any non-null manager triggers RefreshUI. ACTField should therefore be set before
            ' this property, because the alias lookup reads it. EntityBindingSource should also be
            ' set first, or generation waits for the first CurrentItemChanged.
            _EntityManager = value
            If Not value Is Nothing Then
                Me.RefreshUI(Nothing)
            End If
        End Set
    End Property
    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Detaches from the old source before swapping, so a replaced source no longer drives
            ' this control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value
            If Not value Is Nothing Then
                ' The Remove before the Add keeps a single handler when the same source is
                ' assigned twice.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf Not _EntityBindingSource Is Nothing Then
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
    ''' <summary>
    ''' Reads through EntityDescriptor without a null check, so it throws NullReferenceException
    ''' when no descriptor has been set.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    <Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    <Category("ACT!"), _
    Description("Set the ACT! field to bind to"), _
    Browsable(True), _
    ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("ACT!"), _
    ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    ''' <summary>
    ''' Normally filled by RefreshUI from the ACTField alias. Once it is set, RefreshUI skips the
    ''' lookup and only rechecks generation.
    ''' </summary>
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
    Public Property ACTFieldType() As Database.FieldDataType = CType(1, Database.FieldDataType)
    <Browsable(True), _
    DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand), _
    Category("Custom")> _
    Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand
    <System.ComponentModel.Description("Is this control bindable to an ACT! field "), _
    System.ComponentModel.Browsable(False)> _
    Public Property ACTBindable() As Boolean = True
    <Category("ACT!"), _
    Description("Can the end-user remove this control from the form."), _
    Browsable(False), _
    DefaultValue(True), _
    TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the same descriptor as ACTFieldDescriptor; values assigned through this property are
    ''' ignored.
    ''' </summary>
    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
        End Set
    End Property
    ''' <summary>
    ''' Changes only the background colour and repaints; the Enabled property itself is left
    ''' untouched.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled As Boolean
        Set(ByVal value As Boolean)
            _isEnabled = value
            If (Not value) Then
                ' Takes the Parent's colour, or the inherited default when there is no Parent yet.
                If Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Parent.BackColor
            Else
                ' The enabled look is always a white background, whatever BackColor was before.
                Me.BackColor = Drawing.Color.White
            End If
            Me.Invalidate()
        End Set
        Get
            Return _isEnabled
        End Get
    End Property
    ''' <summary>
    ''' Stores the flag and repaints; the Visible property is not changed.
    ''' </summary>
    <Browsable(False)> _
    Public Property isVisible As Boolean
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
        Get
            Return _isVisible
        End Get
    End Property

    ''' <summary>
    ''' Stores the text and repaints; no tooltip component is set from it here.
    ''' </summary>
    <Category("Custom"), _
    Browsable(True)> _
    Public Property Tooltip As String
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
        Get
            Return _tooltip
        End Get
    End Property
#End Region
#Region "PRIVATE METHODS"
#End Region
#Region "EVENTS (INTERNAL)"
    ''' <summary>
    ''' Every text change reruns IncrementValue. Clearing the box or typing "0" on a record whose
    ''' stored value is also blank or "0" generates a new value straight away.
    ''' </summary>
    Private Sub Me_Changed() Handles MyBase.TextChanged
        Try
            IncrementValue()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the field descriptor from ACTField and the entity manager, applies field attributes
    ''' and then checks whether to generate.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' With the descriptor already known, only the generation check runs again, for example
            ' after the current record changes.
            If ACTFieldDescriptor IsNot Nothing Then
                If EntityBindingSource IsNot Nothing Then SetVisibleControls()
                Exit Sub
            End If
            ' No manager and no field name is a quiet no-op. A field name without a manager raises
            ' an exception, which the Catch below logs.
            If EntityManager Is Nothing Then
                If ACTField = String.Empty Then
                    Exit Sub
                End If
                Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            End If

            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
            If ACTFieldDescriptor Is Nothing Then
                ' A field that cannot be resolved disables and hides the control, except for names
                ' beginning "ACTIVITY " or "TBL_ACTIVITY ", which stay as they are.
                If ACTField.StartsWith("ACTIVITY ") = False AndAlso ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            Else
                SetAttributes.SetControlAttributes(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                SetVisibleControls()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" + ACTField)
        End Try
    End Sub
    ''' <summary>
    ''' Handler for the binding source's CurrentItemChanged, attached in the EntityBindingSource
    ''' setter.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub
#End Region

    ''' <summary>
    ''' Replaces the box's clipboard keys on key up. Modifiers must equal Control exactly, so
    ''' Ctrl+Shift+V matches none of the cases.
    ''' </summary>
    Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Ignores keys while the control is being designed.
            If Me.DesignMode Then
                e.Handled = True
                Exit Sub
            End If

            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                'CTRL+V
                Me.Text = Clipboard.GetText()
                Me.SelectionStart = Me.Text.Length
                e.Handled = True
            End If

            If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                'CTRL+C
                If Me.SelectedText <> String.Empty Then Clipboard.SetText(Me.SelectedText)
                e.Handled = True
            End If

            If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                'CTRL+X
                If Me.SelectedText <> String.Empty Then Clipboard.SetText(Me.SelectedText)
                ' The caret position is saved before the text is rewritten and restored after.
                ' Example: "12345" with "23" selected becomes "145", with the caret at 1.
                Dim i As Integer = Me.SelectionStart
                If Me.SelectedText.Length <> 0 Then Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                Me.SelectionStart = i
                e.Handled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "Text_KeyUp")
        End Try
    End Sub

End Class
End Namespace
