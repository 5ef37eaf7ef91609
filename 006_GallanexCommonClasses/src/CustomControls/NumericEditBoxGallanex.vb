' TextBox for whole numbers that also binds to an ACT! custom sub-entity field. Keystrokes are
' filtered to digits, minus and the culture's separators, and Value turns the text into an Int32
' or DBNull. Binding is driven by assigning EntityManager or by the EntityBindingSource raising
' CurrentItemChanged. Both lead to RefreshUI, which resolves the ACTField alias to a field
' descriptor and applies it once. ACTField, HostFramework and EntityDescriptor should therefore be
' set before EntityManager, because that setter triggers the lookup at once.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.Windows.Forms.Design
Imports System.Globalization
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes.CustomControls
Imports System.Windows.Forms
Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))> _
Public Class NumericEditBoxGallanex
    Inherits TextBox

#Region " Entity Properties "

    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName As String
        Get
            ' Names the Value property below as the one to bind.
            Return "Value"
        End Get
    End Property

    <Browsable(False)>
    Public Property Value As Object
        Get
            ' Parsing uses Integer.TryParse with the current culture, which accepts a sign and
            ' surrounding spaces but no separators. So "42" gives 42 and "-7" gives -7. "3.5",
            ' "1,234" and "5-3" give DBNull even though the key filter lets those characters in,
            ' and "99999999999" overflows Int32 and also gives DBNull.
            If Text = String.Empty Then
                Return DBNull.Value
            End If
            Try
                If (String.IsNullOrEmpty(Text)) Then Return DBNull.Value
                Dim strDouble As String = Text
                Dim resultDouble As Integer = 0
                If (Integer.TryParse(strDouble, resultDouble)) Then
                    Return Convert.ToInt32(Text)
                End If
                Return DBNull.Value
            Catch ex As Exception
                ' On an unexpected error the text is cleared, which raises TextChanged, then the
                ' error is logged and DBNull returned.
                Text = String.Empty
                Gallanex.Common.Utilities.LogError.Write(ex, "")
                Return DBNull.Value
            End Try
        End Get
        Set(value As Object)
            ' Only DBNull.Value clears the box; Nothing is not DBNull, so it reaches ToString and
            ' throws. A Double 3.5 is written as "3.5", which the getter then reads back as
            ' DBNull.
            If value Is DBNull.Value Then
                Me.Text = ""
            Else
                Me.Text = value.ToString
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Entity Size Key "

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Separators come from the current culture, so in a culture using a comma for decimals the
        ' comma and that culture's group separator are the extra keys allowed.
        Dim strAllowable As String = "-0123456789" & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
        If strAllowable.IndexOf(e.KeyChar) = -1 Then
            ' Backspace, Chr(8), is let through so deleting still works; every other key outside
            ' the list is swallowed by setting Handled.
            If Not e.KeyChar = Chr(8) Then
                e.Handled = True
            End If
        End If
    End Sub
#End Region 'Entity Size


    Private Sub SetVisibleControls()
    End Sub


    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
            ' Clearing the framework also unhooks EntityChanged, so later current-item changes no
            ' longer trigger RefreshUI.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property


    <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)>
    Public Property EntityDescriptor As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)>
    Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            If Not Value Is Nothing Then
                ' Triggers the descriptor lookup immediately, using whatever ACTField holds at
                ' this moment.
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property EntityBindingSource As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Detaches from the outgoing source first so it stops calling EntityChanged on this
            ' control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value
            If Not value Is Nothing Then
                ' Removing before adding keeps exactly one subscription even when the same source
                ' is assigned twice; RemoveHandler on an unattached handler does nothing.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If

        End Set
    End Property

    <Browsable(False)>
    Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName As String
        Get
            ' EntityDescriptor must be set first, since it is dereferenced without a check.
            Return EntityDescriptor.DisplayName
        End Get

    End Property


    <Browsable(False)>
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)>
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property

#End Region 'Entity Properties

#Region " Binding Properties "

    <Browsable(True), Category("ACT!"), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property

    <Browsable(False)>
        Public Property ACTFieldType() As FieldDataType
            Get
                ' Unlike the other controls, this type is stored and settable; it starts as
                ' Decimal.
                Return _ACTFieldType
            End Get
            Set(ByVal Value As FieldDataType)
                _ACTFieldType = Value
            End Set
        End Property

        <Browsable(False), Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

    <Browsable(False)>
    Public Property FieldDescriptor As CustomEntityFieldDescriptor
        Get
            ' Returns the same descriptor as ACTFieldDescriptor, but assigning here stores
            ' nothing, so assignments must go through ACTFieldDescriptor.
            Return _ACTFieldDescriptor
        End Get
        Set(value As CustomEntityFieldDescriptor)

        End Set
    End Property

#End Region 'Binding Properties

#Region " Control Properties "

    Private imgNotEnabled As Bitmap = Nothing

    Private imgNotVisible As Bitmap = Nothing

    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal value As Boolean)
            Me._isEnabled = value
            If Not value Then
                ' Requires a Parent when set to False, because Parent.BackColor is read unchecked.
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property
    Private _isEnabled As Boolean = True

    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal value As Boolean)
            Me._isVisible = value
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True

    <Browsable(True)>
    <System.ComponentModel.Category("Custom")>
    Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal value As String)
            Me._tooltip = value
            Me.Invalidate()
        End Set
    End Property
    Private _tooltip As String = String.Empty
#End Region 'Control Properties

#Region " Code "

    ''' <summary>
    ''' Runs on TextChanged with an empty Try block, so editing has no side effects here.
    ''' </summary>
    Private Sub Me_Changed() Handles Me.TextChanged
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Once a descriptor is stored, later calls return at once, so changing ACTField or the manager
    ''' afterwards has no effect until ACTFieldDescriptor is reset to Nothing. Without a manager, an
    ''' empty ACTField returns quietly and a non-empty one throws. That throw is caught and logged
    ''' below, so callers never see it.
    ''' </summary>
    Private Sub RefreshUI(sender As Object)
        Try
            'Don't rebind in runtime
            If Not _ACTFieldDescriptor Is Nothing Then Exit Sub

            If _EntityManager Is Nothing Then

                If ACTField = String.Empty Then 'this should never happen really
                    'Continue as there is a chane that this wil be used in runtime without being assinged to the entity manager
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If

            Else

                ' Resolves the ACTField alias against the current manager; a miss leaves the
                ' descriptor Nothing, so the next refresh tries again.
                _ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(_ACTField, _EntityManager)

                If Not _ACTFieldDescriptor Is Nothing Then
                    SetAttributes.ei(_HostFramework, Me, _ACTFieldDescriptor, _EntityManager, Me.EntityDescriptor)
                    SetVisibleControls()
                Else
                    'This is msotly for the activity details as these fields are at run time
                    If Not _ACTField.StartsWith("ACTIVITY ") And Not _ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Every failure, including the blank-manager exception, ends here with the field name
            ' in the log message, and none propagates.
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & _ACTField)
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender is passed along, but RefreshUI does not use it.
        RefreshUI(sender)
    End Sub


#End Region


    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _HostFramework As ActFramework
    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Defaults to Decimal, even though Value returns Int32 numbers.
    ''' </summary>
    Private _ACTFieldType As FieldDataType = FieldDataType.Decimal
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

End Class

End Namespace
