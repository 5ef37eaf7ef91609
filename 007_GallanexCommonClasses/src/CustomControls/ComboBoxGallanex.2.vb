' Provides a combo box that binds to one field of a custom sub-entity and shows it as text, a
' whole number or a decimal. Setting EntityManager, or a CurrentItemChanged event from
' EntityBindingSource, runs RefreshUI. RefreshUI looks up ACTFieldDescriptor from the ACTField
' alias, applies the field's attributes, and picks single- or multi-select from the field's pick
' list. Setting ACTFieldDescriptor also routes the value through ValueNumber or ValueDecimal
' according to the field type. ACTField and HostFramework must be set before EntityManager,
' because the EntityManager setter runs RefreshUI at once. When the text changes or the list
' closes, the control can select a page in a named tab control.
Imports System.ComponentModel
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.CustomEntities

Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.GridEX
Imports Gallanex.Common.Utilities


Namespace CustomControls

  ''' <summary>
  ''' Takes its designer toolbox image from the standard ComboBox, while the behaviour comes from
  ''' ComboBoxMultiSelect.
  ''' </summary>
  <ToolboxBitmap(GetType(ComboBox))> Public Class ComboBoxGallanex : Inherits ComboBoxMultiSelect

#Region "Variables"

    Private _value As String = String.Empty


    ''' <summary>
    ''' Starts as "Value" and becomes "ValueDecimal" or "ValueNumber" once a numeric field
    ''' descriptor is assigned.
    ''' </summary>
    Private _ACTPropertyName As String = "Value"

    Private _IsReadOnly As Boolean = False

    'Custom Controls
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap

    Private _HostFramework As ActFramework

    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Defaults to String; nothing in this class changes it except the public setter.
    ''' </summary>
    Private _ACTFieldType As Database.FieldDataType = Database.FieldDataType.String
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True

    Private _tooltip As String = String.Empty

    Private _tabcontrolname As String = String.Empty
    Private _tabcontrolshowtabs As Boolean = True


#End Region

    <Browsable(False)> Public Property ACTPropertyName() As Object
      Get
        Return _ACTPropertyName
      End Get
      Set(ByVal value As Object)
        _ACTPropertyName = CStr(value)
      End Set
    End Property

    <Category("ACT!"), Browsable(True), Description("Is this control read-Only")> Public Property IsReadOnly() As Boolean
      Get
        Return _IsReadOnly
      End Get
      Set(ByVal value As Boolean)
        _IsReadOnly = value
        ' Disabling dropdown stops the list from being used while the control is read-only;
        ' setting False enables it again.
        dropdown.Enabled = Not value
      End Set
    End Property

    Public Sub New()

      MyBase.New()

      AutoCompleteMode = AutoCompleteMode.SuggestAppend
      AutoCompleteSource = AutoCompleteSource.ListItems

      If Not DesignMode Then

        If Not EntityBindingSource Is Nothing Then

          AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

        End If

      End If

      Me.Width = 200

    End Sub

    Private Sub SetVisibleControls()
      Try
        ' A field with no pick list returns early, so the list type keeps whatever the base class
        ' set.
        If HostFramework.PickLists.GetPickLists.Item(FieldDescriptor) Is Nothing Then Exit Sub


        Dim dbFieldDescriptor As Database.FieldDescriptor = Nothing
        ' Converts the custom-entity descriptor into the database descriptor that carries the
        ' pick-list attribute; HostFramework and EntityManager must already be set, and any
        ' failure lands in the Catch below.
        dbFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor)


        If dbFieldDescriptor Is Nothing Then

          Exit Sub

        End If

        Dim picklistattribute As Database.PickListAttribute

        picklistattribute = dbFieldDescriptor.Attributes.Item(Database.FieldProperty.PickList)

        ' Multi-select pick lists use list type 1; single-select lists use type 0 and also return
        ' to normal drawing.
        Dim mls As Boolean = picklistattribute.IsMultiSelect

        If mls Then

          Me.intListType = 1

        Else

          Me.intListType = 0
          Me.DrawMode = Windows.Forms.DrawMode.Normal
        End If

      Catch ex As Exception


        ' Errors are logged and swallowed, so a bad descriptor leaves the list type unchanged
        ' without interrupting binding.
        LogError.Write(ex, "ComboBoxGallanex:SetVisibleControls")

      End Try


    End Sub

    Public Property Value() As String
      Get
        Return Me.Text
      End Get
      Set(ByVal value As String)
        ' A null or empty value clears both the selection and the text. VB compares a null string
        ' as equal to empty, so the non-short-circuit And does not fail on null.
        If Not value Is Nothing And value <> String.Empty Then
          If value.Length > Me.MaxLength Then

            ' Truncates to MaxLength; for example, MaxLength 5 turns "Alabama" into "Alaba".
            Me.Text = value.Substring(0, (Me.MaxLength))
          Else
            Me.Text = value
          End If
        Else
          Me.SelectedIndex = -1
          Me.Text = String.Empty
        End If

      End Set
    End Property

    Public Property ValueNumber() As Integer
      Get
        ' Returns 0 unless ACTFieldDescriptor has routed an Integer field here by setting
        ' ValueMember.
        If Me.ValueMember = "ValueNumber" Then

          If Me.Text <> String.Empty Then
            ' NumberStyles.Number accepts group separators, so text written by the "n0" setter,
            ' such as "1,234", parses back to 1234.
            Return Integer.Parse(Me.Text, Globalization.NumberStyles.Number)
          Else
            Return 0
          End If
        End If
        Return 0
      End Get
      Set(ByVal value As Integer)
        If Me.ValueMember = "ValueNumber" Then
          ' Zero clears the text instead of showing "0", and the getter reads empty text as 0, so
          ' 0 and blank are the same value.
          If value <> 0 Then
            Me.Text = value.ToString("n0")
          Else
            Me.SelectedIndex = -1
            Me.Text = String.Empty
          End If
        End If
      End Set
    End Property

    Public Property ValueDecimal() As Double
      Get
        ' Only used for Currency or Float fields. Otherwise it reads 0 and ignores writes.
        If Me.ValueMember = "ValueDecimal" Then

          If Me.Text <> String.Empty Then
            Return Convert.ToDouble(Me.Text)
          Else
            Return 0
          End If
        End If
        Return 0
      End Get
      Set(ByVal value As Double)
        If Me.ValueMember = "ValueDecimal" Then
          If value <> 0 Then
            Me.Text = value.ToString("n2")
          Else
            Me.SelectedIndex = -1
            Me.Text = String.Empty
          End If
        End If
      End Set
    End Property

    <Browsable(False)> Public Property HostFramework() As ActFramework
      Get
        Return Me._HostFramework
      End Get
      Set(ByVal value As ActFramework)
        Me._HostFramework = value

      End Set
    End Property

#Region "Custom Entity Properties"
    '*Custom Properties
    <Category("ACT!"), Browsable(True), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
      Get
        Return _EntityName
      End Get
      Set(ByVal value As String)
        _EntityName = value

      End Set
    End Property


    <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
      Get
        Return Me._EntityDescriptor
      End Get
      Set(ByVal value As CustomEntityDescriptor)
        Me._EntityDescriptor = value
      End Set
    End Property

    <Browsable(False)> Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
      Get
        Return Me._EntityBindingSource
      End Get
      Set(ByVal value As System.Windows.Forms.BindingSource)
        ' Detaches from the previous source first, so replacing the source does not leave the old
        ' one calling EntityChanged.
        If Not Me._EntityBindingSource Is Nothing Then RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        Me._EntityBindingSource = value
        If Not value Is Nothing Then

          ' Removing before adding keeps a single subscription even when the same source is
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

    <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
      Get
        Return Me._EntityManager
      End Get
      Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
        Me._EntityManager = value
        If Not value Is Nothing Then
          ' Resolves the field immediately, so ACTField and HostFramework must already hold their
          ' final values.
          RefreshUI(Nothing)


        End If
      End Set
    End Property

    <Browsable(False)> Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
      Get
        Return Me._EntityList
      End Get
      Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
        Me._EntityList = value
      End Set
    End Property

    <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
      Get
        ' Requires EntityDescriptor to be set; with no descriptor this getter fails.
        Return EntityDescriptor.DisplayName
      End Get

    End Property

    <Browsable(False)> Public Property EntityIcon() As System.Drawing.Icon
      Get
        Return Me._EntityIcon
      End Get
      Set(ByVal value As System.Drawing.Icon)
        Me._EntityIcon = value
      End Set
    End Property

    <Browsable(False)> Public Property EntityBitMap() As System.Drawing.Bitmap
      Get
        Return Me._EntityBitMap
      End Get
      Set(ByVal value As System.Drawing.Bitmap)
        Me._EntityBitMap = value
      End Set
    End Property
#End Region


#Region "Custom ACT Properties"
    <Category("ACT!"), Description("Set the ACT! field to bind to"), Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField() As String
      Get
        Return Me._ACTField
      End Get
      Set(ByVal value As String)
        Me._ACTField = value
      End Set
    End Property

    <Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True)> Public Property ACTSecurity() As String
      Get
        Return Me._ACTSecurity
      End Get
      Set(ByVal value As String)
        Me._ACTSecurity = value
      End Set
    End Property

    <Browsable(False)> Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
      Get
        Return Me._ACTFieldDescriptor
      End Get
      Set(ByVal value As CustomEntityFieldDescriptor)
        Me._ACTFieldDescriptor = value
        ' Clearing the descriptor leaves ValueMember and ACTPropertyName as they were.
        If Me._ACTFieldDescriptor Is Nothing Then Exit Property
        ' The descriptor must be a MutableEntityFieldDescriptor at run time, or the cast throws.
        ' Types other than the three listed leave the text-based Value in use.
        Select Case CType(ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
          Case ACTDataTypes.Currency
            Me.ValueMember = "ValueDecimal"
            Me.ACTPropertyName = "ValueDecimal"
          Case ACTDataTypes.Float

            Me.ValueMember = "ValueDecimal"
            Me.ACTPropertyName = "ValueDecimal"
          Case ACTDataTypes.Integer

            Me.ValueMember = "ValueNumber"
            Me.ACTPropertyName = "ValueNumber"
        End Select

      End Set
    End Property

    <Browsable(False)> Public Property ACTFieldType() As Database.FieldDataType
      Get
        Return Me._ACTFieldType
      End Get
      Set(ByVal value As Database.FieldDataType)
        Me._ACTFieldType = value

      End Set
    End Property

    <Browsable(False)> Public Property FieldDescriptor() As CustomEntityFieldDescriptor
      Get
        ' Shares the backing field with ACTFieldDescriptor. The empty setter discards assignments,
        ' so this property only mirrors ACTFieldDescriptor.
        Return Me._ACTFieldDescriptor
      End Get
      Set(ByVal value As CustomEntityFieldDescriptor)
      End Set
    End Property

    <Category("Custom"), Browsable(False), Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable() As Boolean
      Get
        Return Me._ACTBindable
      End Get
      Set(ByVal value As Boolean)
        Me._ACTBindable = value

      End Set
    End Property

    <Category("ACT!"), DefaultValue(True), _
                Browsable(False), _
                Description("Can the end-user remove this control from the form."), _
                TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
      Get
        ' Stored as a Boolean but exposed as a string, so the getter returns "True" or "False" and
        ' the setter needs text that CBool accepts.
        Return _ACTisRemovable
      End Get
      Set(ByVal value As String)
        _ACTisRemovable = CBool(value)
      End Set
    End Property

    <Category("Custom"), Description("Set the control to cascade down to"), Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property CascadeControl() As String
      Get
        ' Always reads as an empty string, and the setter keeps nothing.
        Return ""
      End Get

      Set(ByVal value As String)

      End Set
    End Property


#End Region

    <Browsable(False)> Public Property isEnabled() As Boolean
      Get
        Return _isEnabled
      End Get
      Set(ByVal value As Boolean)
        _isEnabled = value
        If value = False Then
          ' Needs a parent control. A disabled look takes the parent's background, and re-enabling
          ' restores white.
          Me.BackColor = Me.Parent.BackColor
        Else
          Me.BackColor = Color.White
        End If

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

    <Category("Custom"), Browsable(True)> Public Property Tooltip() As String
      Get
        Return _tooltip
      End Get

      Set(ByVal value As String)
        _tooltip = value
        Me.Invalidate()
      End Set

    End Property

    <Category("Custom"), Description("The name of the tab page to change from the value of the dropdown"), Browsable(True), TypeConverter(GetType(GetTabControlsTypeConverter))> Public Property TabControlName() As String
      Get
        Return _tabcontrolname
      End Get

      Set(ByVal value As String)
        _tabcontrolname = value
        Me.Invalidate()
      End Set

    End Property

    <Category("Custom"), Description("Are the tab at the top of the tab control visible"), _
                Browsable(True), _
                TypeConverter(GetType(DesignerTypeConverter))> Public Property TabControlShowTabs() As String
      Get
        Return _tabcontrolshowtabs
      End Get

      Set(ByVal value As String)
        _tabcontrolshowtabs = CBool(value)
        Me.Invalidate()
      End Set

    End Property

    Protected Sub MyPaint(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.PaintEventArgs)

      If Not Me.Enabled Then
        ' Places the image at the clip size minus the image size. For a 200x21 clip and a 16x16
        ' image, it is drawn at (184, 5), the bottom-right corner when the clip starts at the
        ' origin.
        e.Graphics.DrawImage(Me.imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
      End If

      If Not Me.isVisible Then
        e.Graphics.DrawImage(Me.imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
      End If

    End Sub

#Region "DropDown"


#Region "Change Event"

    ''' <summary>
    ''' Closing the list re-applies the tab selection, in case a pick was made without a later text
    ''' change.
    ''' </summary>
    Private Sub Me_DropDownClosed() Handles MyBase.DropDownClosed

      If Me.TabControlName <> String.Empty Then
        UpdateTabControlPage()

      End If

    End Sub

    ''' <summary>
    ''' Runs on every text change, including programmatic ones from the Value, ValueNumber and
    ''' ValueDecimal setters.
    ''' </summary>
    Private Sub Me_Changed() Handles MyBase.TextChanged
      Try

        If Me.TabControlName <> String.Empty Then
          UpdateTabControlPage()

        End If

      Catch ex As Exception
        Throw ex
      End Try

    End Sub

    Private Sub UpdateTabControlPage()
      Try

        ' Looks the tab control up by name on this control's form; if no control has that name,
        ' nothing happens.
        Dim TheTabControl As TabControlGallanex = ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.FindForm)

        If Not TheTabControl Is Nothing Then
          ' TabControlShowTabs comes back as "True" or "False", so comparing in upper case hides
          ' the tabs only for a False setting.
          If Me.TabControlShowTabs.ToUpper = "FALSE" Then
            TheTabControl.ShowTabs = False
          Else
            TheTabControl.ShowTabs = True
          End If

          If Me.Value.ToString <> String.Empty Then
            For Each c As Janus.Windows.UI.Tab.UITabPage In TheTabControl.TabPages
              ' Selects the first page whose name contains the value, ignoring case. A value of
              ' "Bill" selects a page named "tabBILLING" or any earlier page containing "bill". An
              ' empty value leaves the current page selected.
              If c.Name.ToUpper.Contains(Me.Value.ToString.ToUpper) Then
                TheTabControl.SelectedTab = c
                Exit For
              End If

            Next

          End If
        End If

      Catch ex As Exception
        Throw ex
      End Try

    End Sub

#End Region

#End Region

#Region "CustomEntityIntegration.vb"

    Private Sub RefreshUI(ByVal sender As Object)
      Try

        ' Once a descriptor is resolved, later refreshes, such as CurrentItemChanged events, do
        ' nothing, so field setup happens only once.
        If Not Me.ACTFieldDescriptor Is Nothing Then

          Exit Sub

        ElseIf Me.EntityManager Is Nothing Then

          ' This throw is caught and logged below, so a missing EntityManager only skips setup.
          Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")

        Else


          Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)


          If Not Me.ACTFieldDescriptor Is Nothing Then
            ' Field attributes are applied before SetVisibleControls, which then reads the same
            ' descriptor to choose single- or multi-select.
            SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)

            SetVisibleControls()
          ElseIf Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
            Me.Enabled = False
            Me.Visible = False
          End If
        End If

      Catch ex As Exception


        LogError.Write(ex, "ComboBoxGallanex:RefreshUI")

      End Try
    End Sub


    ''' <summary>
    ''' Matches the CurrentItemChanged signature and passes the sender on to RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

      RefreshUI(sender)

    End Sub

#End Region

  End Class

End Namespace
