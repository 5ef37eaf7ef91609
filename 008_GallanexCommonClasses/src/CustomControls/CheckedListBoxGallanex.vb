' Extends the checked list box so its checked items can be read and written as one delimited
' string through Value, and carries ACT! binding settings as designer properties. Setting
' EntityManager runs RefreshUI, and so does each CurrentItemChanged on the attached
' EntityBindingSource. RefreshUI resolves ACTField to a field descriptor once and then applies
' that descriptor's attributes to the control. If no descriptor is found and the field is not an
' activity field, the control is disabled and hidden. Errors from refreshing and from string
' conversion are written to LogError rather than thrown.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.CheckedListBox))> _
Public Class CheckedListBoxGallanex
    Inherits System.Windows.Forms.CheckedListBox

    ''' <summary>
    ''' Text placed between checked item names by GetCheckedItemsStringValue; it is "; " unless
    ''' changed after construction.
    ''' </summary>
    Private m_valueSeparator As String


    Public Property ValueSeparator() As String
        Get
            Return m_valueSeparator
        End Get
        Set(ByVal value As String)
            m_valueSeparator = value
        End Set
    End Property


    Public Sub New()
        m_valueSeparator = "; "
    End Sub


#Region "ACT!"
    ''' <summary>
    ''' Names the Value property, the string form of the checked items.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Value"
        End Get
    End Property

#End Region
    Private Sub SetVisibleControls()

    End Sub

    ''' <summary>
    ''' Round-trips the checked state through a string: reading joins the checked items' display
    ''' text, and writing checks each item whose text occurs in the given string.
    ''' </summary>
    Public Property Value() As String
        Get
            Return GetCheckedItemsStringValue()
        End Get
        Set(ByVal Value As String)
            SetCheckedItemsStringValue(Value)
        End Set
    End Property

#Region "ACT!"
    Private _HostFramework As ACT.Framework.ActFramework
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As ACT.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ACT.Framework.ActFramework)
            ' Clearing the framework also detaches EntityChanged from the binding source, so later
            ' item changes stop refreshing the control; the binding source itself is kept.
            _HostFramework = value
            If value Is Nothing And _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    Private _EntityName As String = String.Empty
    <System.ComponentModel.Category("ACT!"), System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity)), System.ComponentModel.Browsable(True)> _
   Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    Private _EntityDescriptor As ACT.Framework.CustomEntities.CustomEntityDescriptor
    <System.ComponentModel.Browsable(True)> _
Public Property EntityDescriptor() As ACT.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As ACT.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property


    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' A non-null manager refreshes the control at once, so the field descriptor is
            ' resolved without waiting for a binding-source event; assigning Nothing leaves the
            ' current descriptor and attributes in place.
            _EntityManager = value
            If Not value Is Nothing Then


                RefreshUI(Nothing)
            End If
        End Set
    End Property

    Private _EntityBindingSource As BindingSource
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' The handler comes off the old source first so a replaced source no longer refreshes
            ' this control.
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                ' Removing before adding keeps a single subscription, so EntityChanged runs once
                ' per CurrentItemChanged on this source.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If _EntityBindingSource Is Nothing = False Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property


    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the descriptor's display name, so EntityDescriptor must be set before this is read.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    Private _EntityIcon As System.Drawing.Icon
    <System.ComponentModel.Browsable(False)> _
   Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            _EntityIcon = Value
        End Set
    End Property


    Private _EntityBitMap As System.Drawing.Bitmap
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

    Private _ACTField As String = String.Empty
    <System.ComponentModel.Browsable(True), System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Set the ACT! field to bind to"), System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Browsable(True), System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), System.ComponentModel.Category("ACT!")> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property


    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property

    Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(1), System.ComponentModel.Category("Custom")> _
Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
        Get
            Return _SpellCheckMode
        End Get
        Set(ByVal value As DevExpress.XtraSpellChecker.SpellCheckMode)
            _SpellCheckMode = value
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <System.ComponentModel.Browsable(False), System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    Private _ACTisRemovable As Boolean = True
    ''' <summary>
    ''' A string view of a Boolean field: reads give "True" or "False", and writes go through VB's
    ''' string-to-Boolean conversion.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.Description("Can the end-user remove this control from the form."), System.ComponentModel.DefaultValue(True), System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter)), System.ComponentModel.Category("ACT!")> _
Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As ACT.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property

#End Region


    Dim imgNotEnabled As System.Drawing.Bitmap = Nothing

    Dim imgNotVisible As System.Drawing.Bitmap = Nothing

    ''' <summary>
    ''' Only the colours follow this flag; Enabled is not touched.
    ''' </summary>
    Private _isEnabled As Boolean = True
    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Setting False copies the parent's back colour, so the control needs a Parent at that
            ' point; setting True restores white.
            If value = False Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If

            Me.Invalidate()
        End Set

    End Property

    ''' <summary>
    ''' Stores the flag and repaints; Visible itself is not changed here.
    ''' </summary>
    Private _isVisible As Boolean = True
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' Stored and repainted only; this class shows no tooltip from it.
    ''' </summary>
    Private _tooltip As String = String.Empty
    <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    Private Sub RefreshUI(ByVal sender As Object)
        Try

            ' Once a descriptor is known, later refreshes, such as each CurrentItemChanged, do
            ' nothing, so the field is resolved and styled at most once per control.
            If Not ACTFieldDescriptor Is Nothing Then Exit Sub

            ' Without a manager, an unbound control (empty ACTField) is left alone, but a bound
            ' one throws, and the Catch below logs that with the field name.
            If EntityManager Is Nothing Then
                If ACTField = String.Empty Then
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")

                End If
            Else

                ' Looks the field up by its alias through the manager; if the lookup gives
                ' Nothing, ACTFieldDescriptor stays Nothing and a later refresh tries again.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                If Not ACTFieldDescriptor Is Nothing Then

                    SetAttributes.SetControlAttributes(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    SetVisibleControls()

                ElseIf Me.ACTField.StartsWith("ACTIVITY ") = False And _
                        Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                    ' A field that does not resolve hides and disables the control, unless its
                    ' name begins "ACTIVITY " or "TBL_ACTIVITY ", in which case the control keeps
                    ' its current state.
                    Me.Enabled = False
                    Me.Visible = False
                End If


            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' Binding-source handler; the sender is passed on but RefreshUI does not use it.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Checks each item whose text occurs anywhere in ValueString and unchecks the rest. The match
    ''' is a substring test, not a split on ValueSeparator: with items Red, Green and Blue, "Red;
    ''' Green" checks Red and Green, and an item named Re would be checked as well. An empty
    ''' ValueString unchecks every item, and an item with empty text is always unchecked.
    ''' </summary>
    Public Sub SetCheckedItemsStringValue(ByVal ValueString As String)

        Try
            Dim iIndex As Integer
            For iIndex = 0 To Me.Items.Count - 1

                If ValueString <> String.Empty Then
                    If Not (Me.Items(iIndex) = String.Empty) Then

                        Me.SetItemChecked(iIndex, ValueString.Contains(Me.Items(iIndex)))
                    Else
                        Me.SetItemChecked(iIndex, False)
                    End If
                Else
                    Me.SetItemChecked(iIndex, False)
                End If

            Next


        Catch ex As Exception
            ' Errors are logged and swallowed, so items already set before the failure keep their
            ' new state.
            LogError.Write(ex, "SetCheckedItemsStringValuevalue")
        End Try
    End Sub

    ''' <summary>
    ''' Joins the display text of the checked items, in CheckedItems order, with ValueSeparator
    ''' after each, then strips the last separator. With separator "; " and Red, Green checked,
    ''' "Red; Green; " has 12 characters, so 2 are removed from index 10, giving "Red; Green". No
    ''' checked items give an empty string.
    ''' </summary>
    Public Function GetCheckedItemsStringValue() As String
        Try
            Dim strbValueString As New System.Text.StringBuilder("")

            Dim iIndex As Integer
            For iIndex = 0 To Me.CheckedItems.Count - 1
                strbValueString.Append(Me.GetItemText(Me.CheckedItems(iIndex))).Append(ValueSeparator)
            Next

            ' The length test skips the trim when nothing was appended.
            If strbValueString.Length > 0 Then
                strbValueString.Remove(strbValueString.Length - ValueSeparator.Length, ValueSeparator.Length)
            End If
            Return strbValueString.ToString()

        Catch ex As Exception
            LogError.Write(ex, "GetCheckedItemsStringValue")

        End Try
        ' Reached only after a logged exception; callers then get an empty string, the same as
        ' when nothing is checked.
        Return String.Empty
    End Function

End Class
End Namespace
