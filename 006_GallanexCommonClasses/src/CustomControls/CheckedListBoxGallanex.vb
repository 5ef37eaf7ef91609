' Implements a Windows Forms checked list box whose checked items read and write as one
' separator-joined string through Value, and which binds itself to an ACT! custom sub-entity
' field. Setting EntityManager, or a CurrentItemChanged event from EntityBindingSource, runs
' RefreshUI. RefreshUI resolves ACTField by alias into ACTFieldDescriptor once and hands it to
' SetAttributes.ei. Later refreshes return early because the descriptor is then set. A second
' class gives a picture control that starts unbound, with its buttons hidden, borderless and
' transparent.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Namespace CustomControls
<ToolboxBitmap(GetType(CheckedListBox))>
Public Class CheckedListBoxGallanex
    Inherits CheckedListBox

    ''' <summary>
    ''' Text placed between checked item texts when Value is read; the constructor sets it to "; ".
    ''' </summary>
    Private m_valueSeparator As String

    Sub New()
        m_valueSeparator = "; "
    End Sub

    Private Sub SetVisibleControls()

    End Sub

#Region " Properties Specific To Act!"

    ''' <summary>
    ''' Always returns the name of the Value property declared below.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName As String
        Get
            Return "Value"
        End Get
    End Property

    ''' <summary>
    ''' Only GetCheckedItemsStringValue reads this. SetCheckedItemsStringValue matches by substring
    ''' and does not split on the separator.
    ''' </summary>
    Public Property ValueSeparator As String
        Get
            Return m_valueSeparator
        End Get
        Set(value As String)
            m_valueSeparator = value
        End Set
    End Property

    ''' <summary>
    ''' Not stored. Reading rebuilds the string from the checked items, and writing rechecks every
    ''' item from the given string.
    ''' </summary>
    Public Property Value As String
        Get
            Return GetCheckedItemsStringValue()
        End Get
        Set(value As String)
            SetCheckedItemsStringValue(value)
        End Set
    End Property

#Region " Entity Based Controls Properties "

    Private _HostFramework As ActFramework
    <Browsable(False)> _
    Public Property HostFramework As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(value As ActFramework)
            _HostFramework = value
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private _EntityName As String = String.Empty
    <Browsable(True)> _
    <Category("ACT!")> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName As String
        Get
            Return _EntityName
        End Get
        Set(value As String)
            _EntityName = value
        End Set
    End Property


    Private _EntityDescriptor As CustomEntityDescriptor
    <Browsable(True)> _
    Public Property EntityDescriptor As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property


    ''' <summary>
    ''' Assigning a non-null manager triggers the one-time field lookup in RefreshUI.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)> _
    Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    <Browsable(False)> _
    Public Property EntityBindingSource As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(value As BindingSource)
            ' The handler is detached from the previous source before the field is replaced, so
            ' the old source no longer drives RefreshUI.
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property


    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)> _
    Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property


    ''' <summary>
    ''' Reads EntityDescriptor with no null check, so EntityDescriptor must be set before this is
    ''' read.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    Private _EntityIcon As System.Drawing.Icon
    <Browsable(False)> _
    Public Property EntityIcon As Icon
        Get
            Return _EntityIcon
        End Get
        Set(value As Icon)
            _EntityIcon = value
        End Set
    End Property

    Private _EntityBitMap As System.Drawing.Bitmap
    <Browsable(False)> _
    Public Property EntityBitMap As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    ''' <summary>
    ''' The sender argument is not used; refreshes from the binding source and from the
    ''' EntityManager setter behave the same.
    ''' </summary>
    Private Sub RefreshUI(sender As Object)
        Try

            ' Once a descriptor has been resolved, every later call returns here, so
            ' binding-source item changes cost nothing after setup.
            If Not ACTFieldDescriptor Is Nothing Then
                'has already been setup - nothing should change !
                Exit Sub
            End If

            ' An unset ACTField with no manager is a silent no-op. A set field with no manager
            ' throws, and the Catch below logs the error with the field name.
            If EntityManager Is Nothing Then
                If ACTField = String.Empty Then
                    Exit Sub
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            End If

            ' Looks up the field by the alias held in ACTField, within the given manager.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

            If Not ACTFieldDescriptor Is Nothing Then
                SetAttributes.ei(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                SetVisibleControls()

            Else
                ' An unresolved alias hides and disables the control unless the alias begins with
                ' "ACTIVITY " or "TBL_ACTIVITY ". Those fields keep their current state and stay
                ' eligible for a later lookup.
                If Not ACTField.StartsWith("ACTIVITY ") And _
                  Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Enabled = False
                    Visible = False
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, not rethrown, so a bad binding never stops the caller.
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' CurrentItemChanged handler attached through EntityBindingSource.
    ''' </summary>
    Private Sub EntityChanged(sender As Object, e As EventArgs)
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' An empty string clears every item, and empty items are always unchecked. Otherwise an item
    ''' is checked when its text occurs anywhere in ValueString. For example, "Red; Blue" checks
    ''' "Red" and "Blue", and would also check an item "Re".
    ''' </summary>
    Public Sub SetCheckedItemsStringValue(ValueString As String)
        Try
            For cnt = 0 To Items.Count - 1
                If ValueString <> String.Empty Then
                    If Not Items(cnt) = String.Empty Then
                        SetItemChecked(cnt, ValueString.Contains(Items(cnt)))
                    Else
                        SetItemChecked(cnt, False)
                    End If
                Else
                    SetItemChecked(cnt, False)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetCheckedItemsStringValuevalue")
        End Try
    End Sub


    ''' <summary>
    ''' Appends each checked item's display text followed by the separator, then trims the final
    ''' separator. With "A" and "B" checked and "; ", the builder holds "A; B; ", and removing the
    ''' last 2 characters gives "A; B".
    ''' </summary>
    Public Function GetCheckedItemsStringValue() As String
        Try
            Dim stringItem As New Text.StringBuilder("")
            For cnt = 0 To CheckedItems.Count - 1
                stringItem.Append(GetItemText(CheckedItems(cnt))).Append(ValueSeparator)
            Next
            ' With nothing checked the builder is empty and there is no separator to trim, so the
            ' result is an empty string.
            If stringItem.Length > 0 Then
                stringItem.Remove(stringItem.Length - ValueSeparator.Length, ValueSeparator.Length)
            End If
            Return stringItem.ToString
        Catch ex As Exception
            ' After logging, control falls through to return an empty string.
            LogError.Write(ex, "GetCheckedItemsStringValue")
        End Try
        Return String.Empty
    End Function

#End Region


    ''' <summary>
    ''' Alias resolved by RefreshUI into ACTFieldDescriptor. Changing it after a successful lookup
    ''' has no effect, because RefreshUI exits early.
    ''' </summary>
    Private _ACTField As String = String.Empty
    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("Set the ACT! field to bind to")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField As String
        Get
            Return _ACTField
        End Get
        Set(value As String)
            _ACTField = value
        End Set
    End Property


    Private _ACTSecurity As String = String.Empty
    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Public Property ACTSecurity As String
        Get
            Return _ACTSecurity
        End Get
        Set(value As String)
            _ACTSecurity = value
        End Set
    End Property


    ''' <summary>
    ''' Null until RefreshUI resolves the field. Its being non-null marks setup as done.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    <Browsable(False)> _
    Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' The initializer matches the DefaultValue attribute, so the designer treats AsYouType as the
    ''' unchanged default. This class only stores the value.
    ''' </summary>
    Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
    <Category("Custom")> _
    <DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType)> _
    <Browsable(True)> _
    Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode
        Get
            Return _SpellCheckMode
        End Get
        Set(value As DevExpress.XtraSpellChecker.SpellCheckMode)
            _SpellCheckMode = value
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <Browsable(False)> _
    <Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the same backing field as ACTFieldDescriptor.
    ''' </summary>
    <Browsable(False)> _
    Public Property FieldDescriptor As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(value As CustomEntityFieldDescriptor)
            'do nothing ... 
        End Set
    End Property

    Private _ACTisRemovable As Boolean = True

#End Region

#Region " Control Methods / Properties "


    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Private _isEnabled As Boolean = True
    <Browsable(False)> _
    Public Property isEnabled As Boolean
        Get
            Return _isEnabled
        End Get
        Set(value As Boolean)
            ' Only the stored flag and the colours change. The base Enabled property is left as it
            ' is.
            _isEnabled = value

            ' Reads Parent.BackColor, or the inherited default when the control is not yet placed on
            ' a parent.
            If Not value Then
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                ' Enabled state always uses a white background.
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True
    <Browsable(False)> _
    Public Property isVisible As Boolean
        Get
            Return _isVisible
        End Get
        Set(value As Boolean)
            ' Only the flag is stored and the control repainted. The base Visible property is not
            ' changed.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    Private _tooltip As String = String.Empty
    <Browsable(True)> _
    <Category("Custom")> _
    Public Property Tooltip As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            ' Only the text is stored and the control repainted. No ToolTip component is attached
            ' here.
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

#End Region

End Class

''' <summary>
''' A PictureGallanex set up by its constructor to start unbound, with no buttons, no border and a
''' transparent background.
''' </summary>
<ToolboxBitmap(GetType(PictureBox))>
Public Class PictureHolderGallanex
    Inherits PictureGallanex

    Sub New()
        'disable the images to begin with 
        '   -------------------------------

        isBound = False
        'set visible controls 
        '  ------------------
        ShowButtons(False)
        ' With no border and a transparent BackColor, the parent's background shows around the
        ' image.
        BorderStyle = System.Windows.Forms.BorderStyle.None
        BackColor = Color.Transparent
    End Sub

End Class
End Namespace
