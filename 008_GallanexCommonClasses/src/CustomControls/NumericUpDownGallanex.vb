' Wraps a NumericUpDown as a whole-number editor for an Act framework custom sub-entity field. Its
' value is exposed through ValueInteger as an Int64, and DBNull is taken as zero. The constructor
' fixes the range and creates an ErrorProvider, which LostFocus uses to flag a blank entry when
' the field's database descriptor disallows empties. Assigning EntityManager, or a
' CurrentItemChanged event from EntityBindingSource, runs RefreshUI, which resolves ACTField into
' ACTFieldDescriptor once; the LostFocus check builds on that descriptor. HostFramework,
' EntityDescriptor and ACTField therefore need to be set before EntityManager.
Namespace CustomControls
''' <summary>
''' Uses the standard NumericUpDown icon in the designer toolbox.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.NumericUpDown))> _
Public Class NumericUpDownGallanex
    Inherits System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Hidden from the property grid. It returns the name of the ValueInteger property, so the two
    ''' must be renamed together.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "ValueInteger"
        End Get
    End Property

    ''' <summary>
    ''' Typed Object so it can take DBNull from a data source, but the getter returns a boxed Long
    ''' and never DBNull.
    ''' </summary>
    Public Property ValueInteger() As Object
        Get
            ' Convert.ToInt64 rounds half to even, so 2.5 gives 2 and 3.5 gives 4. It covers the
            ' whole range up to Maximum.
            Return Convert.ToInt64(Me.Value)
        End Get
        Set(ByVal value As Object)
            ' DBNull becomes 0, which lies within the default Minimum of 0. Other values go
            ' through Convert.ToDecimal, and NumericUpDown rejects values outside Minimum to
            ' Maximum with ArgumentOutOfRangeException, so -1 or anything above Maximum throws
            ' here.
            If value Is DBNull.Value Then
                Me.Value = 0
            Else
                ' A fractional value such as 2.5 is kept in Value unchanged; only reading
                ' ValueInteger rounds it.
                Me.Value = Convert.ToDecimal(value)
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' Minimum keeps its default of 0 and DecimalPlaces is not changed, so the box shows whole
        ' numbers from 0 up to this ceiling.
        Me.Maximum = 4294967296D
        ' One provider per control, with its icon at the middle of the right edge.
        _ErrorProvider = New System.Windows.Forms.ErrorProvider
        Me._ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        ' Set the ErrorProvider to blink every 1 second.
        Me._ErrorProvider.BlinkRate = 1000
        ' AlwaysBlink keeps the icon flashing for as long as an error text is set, not only when
        ' it first appears.
        _ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
    End Sub

    Private _ErrorProvider As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' Database-level descriptor found lazily in LostFocus and then kept for the control's
    ''' lifetime; it is never cleared, even if ACTFieldDescriptor later changes.
    ''' </summary>
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private Sub NumericUpDownGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            ' The empty-field check runs only on frmSubEntityItemEditGallanex forms.
            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then

                ' Clearing first removes an earlier warning once the user has filled the field.
                Me._ErrorProvider.SetError(Me, String.Empty)
                If Me._CustomFieldDescriptor Is Nothing Then

                    ' Built from HostFramework, EntityDescriptor and the ACTFieldDescriptor that
                    ' RefreshUI resolved, so those must be set first. A Nothing result skips the
                    ' check, and an exception is logged by the Catch below.
                    Me._CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If


                If Not Me._CustomFieldDescriptor Is Nothing Then
                    ' Checks the raw Text, not Value. A blank box gives "" here even though Value
                    ' still holds its last number, so the warning appears, while "0" passes.
                    If Not Me._CustomFieldDescriptor.AllowEmpty And Me.Text.Trim = "" Then
                        Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "DropDownListGallanex_LostFocus")
        End Try

    End Sub

    Private Sub SetVisibleControls()
    End Sub

    Private _HostFramework As Act.Framework.ActFramework
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)

            Me._HostFramework = value
            ' Storing Nothing while a binding source is attached detaches EntityChanged, so
            ' RefreshUI no longer runs on row changes; the source itself stays assigned.
            If Me._HostFramework Is Nothing And Not Me._EntityBindingSource Is Nothing Then
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                Return
            End If


        End Set
    End Property

    Private _EntityName As String = String.Empty

    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
     <System.ComponentModel.Browsable(True)> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property


    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            Me._EntityDescriptor = value
        End Set
    End Property

    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            Me._EntityManager = value
            ' A non-Nothing manager triggers RefreshUI immediately, which reads ACTField,
            ' HostFramework and EntityDescriptor as they are at that point.
            If Not value Is Nothing Then
                Me.RefreshUI(Nothing)
            End If
        End Set
    End Property
    Private _EntityBindingSource As BindingSource
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Unsubscribes from the old source before switching, so only one source drives
            ' refreshes.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            Me._EntityBindingSource = value
            If Not value Is Nothing Then
                ' Removing before adding leaves exactly one subscription even if the same source
                ' is assigned again.
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                AddHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            ElseIf Not Me._EntityBindingSource Is Nothing Then
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property

    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return Me._EntityList

        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            Me._EntityList = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Fails with NullReferenceException until EntityDescriptor has been assigned.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    Private _EntityIcon As System.Drawing.Icon
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return Me._EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            Me._EntityIcon = value
        End Set
    End Property

    Private _EntityBitMap As System.Drawing.Bitmap
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            Me._EntityBitMap = value
        End Set
    End Property

    Private _ACTField As String = String.Empty
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
    <System.ComponentModel.Description("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
            <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            Me._ACTFieldDescriptor = value
        End Set
    End Property

    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.NotSet
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return Me._ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            Me._ACTFieldType = value
        End Set
    End Property


    Private _ACTBindable As Boolean = True
    <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
     <System.ComponentModel.Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    Private _ACTisRemovable As Boolean = True
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
     <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverterAttribute(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' The Boolean field is converted to and from String by VB on each access, so only
            ' Boolean literals such as "True" or "false" can be assigned.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Shares the field behind ACTFieldDescriptor; the setter leaves it unchanged.
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

        End Set
    End Property


    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing
    Private _isEnabled As Boolean = True

    <System.ComponentModel.Browsable(False)> _
        Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then
                ' Needs a parent container, whose back colour is copied when the control is marked
                ' disabled.
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = System.Drawing.Color.White
            End If
            Me.Invalidate()

        End Set

    End Property

    Private _isVisible As Boolean = True
    <System.ComponentModel.Browsable(False)> _
         Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Records the flag and repaints without changing the control's Visible property.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    Private _tooltip As String = String.Empty
     <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
         Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' Stores the text and repaints; nothing here hands it to a ToolTip component.
            _tooltip = value
            Invalidate()
        End Set
    End Property
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing once ACTFieldDescriptor is cached, so later row changes do not re-resolve the
    ''' field; LostFocus relies on the descriptor cached here.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If Me.ACTFieldDescriptor Is Nothing Then

                'If the Entity-Manager is not defined at this stage then 
                'raise hell
                If Me.EntityManager Is Nothing Then
                    ' A blank ACTField with no manager exits quietly; a set ACTField throws, and
                    ' the Catch below only logs it.
                    If Me.ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If
                ' Resolves the ACTField alias against the manager and caches the result.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    ' Reached only when the lookup succeeded; HostFramework and EntityDescriptor
                    ' are passed as currently set.
                    Gallanex.Common.Classes.SetAttributes.bp(Me.HostFramework, _
                    Me, Me.ACTFieldDescriptor, _
                    Me.EntityManager, CType(Me.EntityDescriptor, Act.Framework.CustomEntities.CustomEntityDescriptor))

                    Me.SetVisibleControls()
                Else
                    ' An unresolved field hides and disables the control, except aliases starting
                    ' "ACTIVITY " or "TBL_ACTIVITY ". For example, "TBL_ACTIVITY Duration" stays
                    ' visible. The descriptor remains Nothing, so the next refresh retries the
                    ' lookup.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And _
                        Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Wired to CurrentItemChanged by EntityBindingSource; each row change re-enters RefreshUI.
        Me.RefreshUI(sender)
    End Sub
End Class
End Namespace
