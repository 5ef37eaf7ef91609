' Binds a text box to one field of a custom sub-entity and fills that field with the next number
' in sequence, or with random text, when the record is still empty. Setting EntityManager calls
' RefreshUI, which resolves the field descriptor from ACTField, applies attributes through
' HostFramework and runs IncrementValue, so ACTField and HostFramework should be assigned before
' the manager. IncrementValue runs again on every text change and each time the binding source's
' current item changes, and it generates a value only while both the box and the stored field are
' empty or "0". When ACTGenerateOnNew is False, the "..." button lets the user generate the value
' on request after confirming.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Drawing.Design

Namespace CustomControls

<ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxIncrementalGallanex
    Inherits System.Windows.Forms.TextBox

#Region "Private Variables"

    ''' <summary>
    ''' When True, GenerateIncrementalText writes random text of ACTGenerateRandomLength characters
    ''' and skips the database query entirely.
    ''' </summary>
    Private _ACTGenerateRandomText As Boolean = False
    ''' <summary>
    ''' Defaults to automatic generation, which is why the constructor starts with the button
    ''' hidden.
    ''' </summary>
    Private _ACTGenerateOnNew As Boolean = True
    Private _ACTGenerateRandomLength As Integer = 8
    ''' <summary>
    ''' Selects which Convert method the Value getter applies to Text; the default parses the text
    ''' as Decimal.
    ''' </summary>
    Private _ValueType As ValueTypes = ValueTypes._Decimal

#End Region

#Region "Enumorators"

    ''' <summary>
    ''' Members are numbered 1 to 11; the Value getter handles each of them explicitly, so Case Else
    ''' there only catches values cast from outside this range.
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

#End Region

    ''' <summary>
    ''' Constant name of the control property that holds the field's text; it is hidden from the
    ''' designer.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Typed view of Text: the getter parses the text according to ValueType, and the setter writes
    ''' the value's string form back into the box.
    ''' </summary>
    Public Property Value() As Object
        Get
            ' An empty box yields Nothing rather than a zero, so callers can tell "no value" from
            ' 0.
            If Me.Text <> String.Empty Then
                ' Any parse failure is swallowed: with ValueType _Int32, Text "42" returns the
                ' Integer 42, while "abc" or "99999999999" throws inside Convert and the getter
                ' returns Nothing.
                Try
                    Select Case Me.ValueType
                        Case TextBoxIncrementalGallanex.ValueTypes._Byte
                            Return Convert.ToByte(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._Decimal
                            Return Convert.ToDecimal(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._Double
                            Return Convert.ToDouble(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._Int16
                            Return Convert.ToInt16(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._Int32
                            Return Convert.ToInt32(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._Int64
                            Return Convert.ToInt64(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._SByte
                            Return Convert.ToSByte(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._Single
                            Return Convert.ToSingle(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._UInt16
                            Return Convert.ToUInt16(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._UInt32
                            Return Convert.ToUInt32(Me.Text)
                        Case TextBoxIncrementalGallanex.ValueTypes._UInt64
                            Return Convert.ToUInt64(Me.Text)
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
        Set(ByVal value As Object)
            ' Assigning Nothing leaves the current text in place rather than clearing it.
            If value IsNot Nothing Then
                Me.Text = value.ToString
            End If
        End Set
    End Property

    <Browsable(True)> _
    <Category("Custom")> _
    Public Property ValueType() As ValueTypes
        Get
            Return Me._ValueType
        End Get
        Set(ByVal value As ValueTypes)
            Me._ValueType = value
        End Set
    End Property

    <Category("Custom")> _
    <Description("Generate incremental number:  TRUE automatically on 'new', FALSE on button click.")> _
    <Browsable(True)> _
    Public Property ACTGenerateOnNew() As Boolean
        Get
            Return Me._ACTGenerateOnNew
        End Get
        Set(ByVal value As Boolean)
            ' The button is shown only in manual mode, so that generation is then driven by
            ' btn_Click instead of IncrementValue.
            Me.btn.Visible = Not value
            Me._ACTGenerateOnNew = value
        End Set
    End Property

    <Category("Custom")> _
    <Description("Generate random text length")> _
    <Browsable(True)> _
    Public Property ACTGenerateRandomLength() As Integer
        Get
            Return Me._ACTGenerateRandomLength
        End Get
        Set(ByVal value As Integer)
            Me._ACTGenerateRandomLength = value
        End Set
    End Property

    <Category("Custom")> _
    <Browsable(True)> _
    <Description("Generate random text")> _
    Public Property ACTGenerateRandomText() As Boolean
        Get
            Return Me._ACTGenerateRandomText
        End Get
        Set(ByVal value As Boolean)
            Me._ACTGenerateRandomText = value
        End Set
    End Property

    ''' <summary>
    ''' Child button docked inside the text box at its right edge; its click handler is attached in
    ''' the constructor.
    ''' </summary>
    Friend WithEvents btn As New Button


    ''' <summary>
    ''' Declared Shared, so a handler added here receives clicks from every instance of this control
    ''' and gets no argument saying which one raised it.
    ''' </summary>
    Public Shared Event ButtonClick As CustomEventArgs

    Public Sub New()
        MyBase.New()
        btn.Text = "..."
        ' Square button two pixels smaller than the box height, so it fits inside the border.
        btn.Size = New Size(Me.Height - 2, Me.Height - 2)
        Me.Controls.Add(btn)
        ' Right-aligned with a 3-pixel margin; MyBase_Resize repeats this calculation whenever the
        ' box changes size.
        btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        btn.Visible = False
        btn.BringToFront()

        ' The marker bitmaps and the owner-drawn paint path are set up only in this branch, and
        ' the click handler only in the other, so at any one time the control has either the
        ' design-time painting or the working button.
        If Me.DesignMode = True Then

            ' Load bitmap used as "not enabled" image in design time
            imgNotEnabled = New Bitmap( _
                Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream _
                ("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New Bitmap( _
                Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream _
                ("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
            ' Fuchsia pixels in the embedded bitmaps become transparent so only the marker shape
            ' is drawn over the text box.
            imgNotEnabled.MakeTransparent(Color.Fuchsia)
            imgNotVisible.MakeTransparent(Color.Fuchsia)
            ' Make OwnerDrawn control
            SetStyle(ControlStyles.UserPaint, True)
            ' Asign Paint handler
            AddHandler Me.Paint, AddressOf Me.MyPaint
        Else
            AddHandler btn.Click, AddressOf btn_Click
        End If

    End Sub

#Region "ACT Related Properties"

    ''' <summary>
    ''' Called by RefreshUI after the field descriptor is known; it currently delegates to
    ''' IncrementValue so a new record gets its number as soon as it is bound.
    ''' </summary>
    Private Sub SetVisibleControls()


        ' Generate on load?
        IncrementValue()

    End Sub
#End Region

#Region "Generic Code"

    ''' <summary>
    ''' Automatic path: generates only when the box shows empty or "0" and the stored field is also
    ''' empty or "0", so an existing number is never replaced.
    ''' </summary>
    Private Sub IncrementValue()
        Try

            Dim o As Object
            If (ACTField Is Nothing) = False Then

                If (Me.Text = String.Empty Or Me.Text = "0") Then

                    ' Reads the stored value from the binding source's current entity, because the
                    ' box text alone may not yet reflect the record.
                    o = ACTFieldDescriptor.GetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex))
                    ' Null becomes an empty string and anything else is trimmed text, so a stored
                    ' " 0 " counts the same as "0".
                    If o = Nothing Then : o = String.Empty : Else : o = o.ToString.Trim : End If

                    If o = String.Empty Or o = "0" Then
                        ' In manual mode nothing happens here; the value comes only from
                        ' btn_Click.
                        If Me.ACTGenerateOnNew = True Then
                            Me.GenerateIncrementalText()
                        End If
                    End If

                End If

            End If

        Catch ex As Exception
            ' Errors are logged, not rethrown, so a failure while binding or typing does not
            ' interrupt the form.
            LogError.Write(ex, "IncrementValue")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the generated value into the current entity through the field descriptor, and for
    ''' numeric fields also into the box.
    ''' </summary>
    Public Sub GenerateIncrementalText()
        Try

            If ACTGenerateRandomText Then

                ' Random branch: the string from GetRandomKeys is used directly, and no query is
                ' made against existing values.
                Dim str As String = Numbers.GetRandomKeys(ACTGenerateRandomLength)
                Select Case ACTFieldDescriptor.ACTFieldType
                    ' For field types 7, 8, 9 and 15 the random text is stored as an Int32; text
                    ' that Convert.ToInt32 cannot parse throws, and the outer Catch logs it.
                    Case 7, 8, 9, 15
                        Call ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(str))
                    Case Else
                        Call ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), str)
                End Select
                Exit Sub
            End If


            ' Maps the managed entity's ParentEntity code to a parent mode for building the view
            ' name: 4 and 6 give Company, 2 gives Contact, and 1, 3, 5 and 7 give None. Any other
            ' code leaves ACTent at its Nothing default.
            Dim ACTent As ACTParentEntityMode = Nothing
            Select Case EntityManager.ManagedEntity.ParentEntity
                Case 1
                    ACTent = ACTParentEntityMode.None
                Case 4
                    ACTent = ACTParentEntityMode.Company
                Case 2
                    ACTent = ACTParentEntityMode.Contact
                Case 5
                    ACTent = ACTParentEntityMode.None
                Case 3
                    ACTent = ACTParentEntityMode.None
                Case 6
                    ACTent = ACTParentEntityMode.Company
                Case 7
                    ACTent = ACTParentEntityMode.None
            End Select
            ' The live-data view for this custom table; its name is placed into the query as
            ' returned, without brackets.
            Dim ViewName As String = SQL.GetViewNameCustomTable( _
                EntityManager, ACTent, EntityDataMode.Live)

            ' Closing brackets in the field name are doubled so the name stays inside its
            ' bracketed identifier. Sorting descending and taking TOP 1 returns the highest stored
            ' value; a text column is ordered by length first, so "10" ranks above "9".
            Dim OrderBy As String = "[" & ACTField.Replace("]", "]]") & "] DESC"
            ' Only the four text-like types get the LEN prefix; numeric columns sort on their
            ' value alone.
            If Array.IndexOf({FieldDataType.Character, FieldDataType.Uppercase, FieldDataType.Lowercase, FieldDataType.InitialCaps}, ACTFieldDescriptor.ACTFieldType) >= 0 Then OrderBy = "LEN([" & ACTField.Replace("]", "]]") & "]) DESC, " & OrderBy
            ' Needs HostFramework to be set; if the view has no rows or the top value is null, the
            ' result is treated as 0.
            Dim value As Object = SQL.GetHighestValue(HostFramework, "SELECT TOP 1 [" & _
                        ACTField.Replace("]", "]]") & "] FROM " & ViewName & " ORDER BY " & OrderBy)
            ' An empty table therefore starts numbering at 1, since 0 + 1 is written below.
            If value Is DBNull.Value Then : value = 0 : End If

            ' Without a current entity there is nothing to write to, so the computed number is
            ' discarded.
            If Not Me.EntityBindingSource.Current Is Nothing Then

                Select Case ACTFieldDescriptor.ACTFieldType
                    ' Integer path: a highest stored value of 41 becomes 42, which is stored as
                    ' Int32, shown in the box and mirrored into Value.
                    Case 7, 8
                        Dim nextnumber As Object = value + 1
                        Call ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(nextnumber))
                        ' Setting Text raises TextChanged and re-enters IncrementValue, which
                        ' stops at once because the box is no longer empty or "0".
                        Text = nextnumber
                        Me.Value = Convert.ToInt32(nextnumber)
                    ' Same as above, but stored and mirrored as Decimal, so 41.5 becomes 42.5.
                    Case 9
                        Dim nextnumber As Object = value + 1
                        Call ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToDecimal(nextnumber))
                        Text = nextnumber
                        Me.Value = Convert.ToDecimal(nextnumber)
                    Case Else
                        ' Any other field type is handed to Numbers.GetNextNumber, and its string
                        ' result is stored and shown unchanged.
                        Dim nextnumber As String = Numbers.GetNextNumber(value)
                        Call ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), nextnumber)
                        Text = nextnumber
                End Select

            End If

        Catch ex As Exception
            LogError.Write(ex, "GenerateIncrementalText")
        End Try
    End Sub

    ''' <summary>
    ''' Manual path, attached only outside design mode: it raises the shared ButtonClick event and
    ''' then asks for confirmation before generating.
    ''' </summary>
    Public Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim e2 As New Gallanex.Common.Classes.CustomEventArgs()
            RaiseEvent ButtonClick()
            If e2.Cancel = False Then
                Dim answer As DialogResult
                ' Button2 (No) is the default, so pressing Enter on the prompt does not generate a
                ' number.
                answer = MessageBox.Show("Generate the next number now?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If answer = Windows.Forms.DialogResult.Yes Then
                    Me.GenerateIncrementalText()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "txtAttachedTo_ButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the button right-aligned after layout changes, using the same offsets as the
    ''' constructor.
    ''' </summary>
    Public Sub MyBase_Resize() Handles MyBase.Resize
        btn.Location = New Point(Me.Width - btn.Width - 3, -1)
    End Sub

    ''' <summary>
    ''' Parameterless delegate type for ButtonClick, so its handlers receive neither sender nor
    ''' arguments.
    ''' </summary>
    Public Delegate Sub CustomEventArgs()

#End Region

#Region "Default Values For ACT! Entity Controls"

    ' / ACTfields
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' Set by the host; EntityDisplayName reads it and fails if it is still Nothing.
    ''' </summary>
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Holds the current record; its CurrentItemChanged event is routed to EntityChanged by the
    ''' property setter.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    ''' <summary>
    ''' Supplies ParentEntity for choosing the view, and is required by RefreshUI on the first
    ''' lookup.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Drawing.Icon
    Private _EntityBitMap As Bitmap
    Private _HostFramework As ActFramework

    ''' <summary>
    ''' Alias of the bound field; it is used both to find the descriptor and, with "]" doubled, as
    ''' the column name in the highest-value query.
    ''' </summary>
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Resolved once by RefreshUI; after that, RefreshUI skips the lookup and only runs
    ''' SetVisibleControls.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTFieldType As FieldDataType = CType(1, FieldDataType)

    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True

    Private _ACTSecurity As String = String.Empty

#End Region

#Region "Default Values For Control"

    ' Bitmap for control in design time when control "is not enabled" or "is not visible"
    Private imgNotEnabled As Bitmap = Nothing
    ''' <summary>
    ''' Loaded only on the design-time branch of the constructor; MyPaint draws them in the
    ''' bottom-right corner.
    ''' </summary>
    Private imgNotVisible As Bitmap = Nothing

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True

    ' Tooltip value
    Private _tooltip As String = String.Empty

#End Region

#Region "ACT Related Properties: Framework"

    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As ActFramework)
            Me._HostFramework = value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return Me._EntityName
        End Get
        Set(ByVal value As String)
            Me._EntityName = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            Me._EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Assigning a non-null manager immediately runs RefreshUI, which reads ACTField and
            ' HostFramework.
            Me._EntityManager = value

            If value IsNot Nothing Then
                RefreshUI(Nothing)
            End If

        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            ' The handler is detached from the previous source first, so a replaced source no
            ' longer drives this control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Me._EntityBindingSource = value
            If Not value Is Nothing Then
                ' Removing before adding keeps exactly one subscription when the same source is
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
            Return Me._EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            Me._EntityList = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws NullReferenceException when EntityDescriptor has not been assigned.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Drawing.Icon
        Get
            Return Me._EntityIcon
        End Get
        Set(ByVal value As Drawing.Icon)
            Me._EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            Me._EntityBitMap = value
        End Set
    End Property

#End Region

#Region "ACT Related Properties: Custom Field"

    <Category("ACT!")> _
    <TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
    <Description("Set the ACT! field to bind to")> _
    <Browsable(True)> _
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(ByVal value As String)
            Me._ACTField = value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    <Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            Me._ACTFieldDescriptor = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property ACTFieldType() As FieldDataType
        Get
            Return Me._ACTFieldType
        End Get
        Set(ByVal value As FieldDataType)
            Me._ACTFieldType = value
        End Set
    End Property
    <Browsable(False)> _
    <Description("Is this control bindable to an ACT! field ")> _
    <Category("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return Me._ACTBindable
        End Get
        Set(ByVal value As Boolean)
            Me._ACTBindable = value
        End Set
    End Property

    <Description("Can the end-user remove this control from the form.")> _
    <Category("ACT!")> _
    <Browsable(False)> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    <DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            Return Me._ACTisRemovable
        End Get
        Set(ByVal value As String)
            ' Stored as Boolean but exposed as String: CBool accepts "True" or "False", and any
            ' other text throws InvalidCastException.
            Me._ACTisRemovable = CBool(value)
        End Set
    End Property

    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            ' Returns the same descriptor as ACTFieldDescriptor; assignments here are ignored, so
            ' set ACTFieldDescriptor instead.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)

        End Set
    End Property


#End Region

#Region "Default Properties"

    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
            ' Disabled look copies the parent's background, which requires the control to be on a
            ' parent already; enabled restores white.
            If Value = False Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal Value As Boolean)
            _isVisible = Value
            Invalidate()
        End Set
    End Property

    <Browsable(True)> _
    <Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal Value As String)
            Me._tooltip = Value
            Invalidate()
        End Set
    End Property

#End Region

#Region "Paint Function - Design Time"

    ''' <summary>
    ''' Design-time painting only; it is hooked up solely on the DesignMode branch of the
    ''' constructor.
    ''' </summary>
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)

        ' Draw "Not Enabled" marker
        If Not Me.Enabled Then
            ' Draws the marker so its bottom-right corner meets the clip rectangle's bottom-right
            ' corner.
            e.Graphics.DrawImage(imgNotEnabled, _
                e.ClipRectangle.Width - imgNotEnabled.Width, _
                e.ClipRectangle.Height - imgNotEnabled.Height)
        End If

        ' Draw "Not Visible" marker
        If Not Me.Enabled Then
            e.Graphics.DrawImage(imgNotVisible, _
                e.ClipRectangle.Width - imgNotVisible.Width, _
                e.ClipRectangle.Height - imgNotVisible.Height)
        End If

    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Every text change, including the assignments made by GenerateIncrementalText, re-runs the
    ''' automatic check.
    ''' </summary>
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

            ' IncrementValue catches and logs its own exceptions, so in practice little reaches
            ' the Catch below.
            Me.IncrementValue()

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Entity Manager Methods"

    ''' <summary>
    ''' The first call resolves ACTFieldDescriptor and applies attributes; later calls only re-run
    ''' SetVisibleControls, and only when a binding source is present.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try

            If Not ACTFieldDescriptor Is Nothing Then
                If EntityBindingSource IsNot Nothing Then
                    SetVisibleControls()
                End If
                Exit Sub
            End If

            If EntityManager Is Nothing Then
                ' Raised only on the first lookup and caught below, so the result is a log entry
                ' rather than an unhandled error.
                Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            End If

            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

            If Not ACTFieldDescriptor Is Nothing Then

                SetAttributes.Me(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                SetVisibleControls()

            ElseIf Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then

                Me.Enabled = False
                Me.Visible = False

            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' Fired when the binding source's current item changes, so moving to a new record runs the
    ''' generation check again.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

#End Region

End Class

End Namespace
