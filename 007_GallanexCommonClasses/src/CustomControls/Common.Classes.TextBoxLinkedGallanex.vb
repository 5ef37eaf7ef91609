Imports Gallanex.DataControls
Imports System.Windows.Forms
Imports Hooks = Gallanex.Common.Hooking
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports Gallanex.Common.SimpleEntry

Namespace CustomControls


    ''' <summary>
    ''' Text box bound to one custom-entity field. The field descriptor is looked up when an entity
    ''' manager is assigned or the bound item changes. A field with no match disables and hides the
    ''' box.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))> _
     Public Class TextBoxLinkedGallanex
        Inherits Common.Classes.CustomControls.usrTextBoxLinked

#Region "Form Function"

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        ''' <summary>
        ''' Names Text as the property that carries the bound field value.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            'Return the name of the property on the host's 
            get
                return "Text"
            end get
        End Property
        ''' <summary>
        ''' Returns the ACTProperty, the e-mail address, as a <see cref="System.String" />
        ''' </summary>
        Public Property Value() As String
            Get
                ' Empty text reads as an empty string.
                If Me.Text <> String.Empty Then
                    return Me.Text
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As String)
                Me.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Tracks the current host form for this usercontrol
        ''' </summary>
        <Browsable(False)> _
          Public Property HostFramework As ActFramework

        <Browsable(True)> _
         <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            'Return the name of the property on the host's 
            get
                return _EntityName
            end get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)> _
       Public Property EntityDescriptor() As CustomEntityDescriptor
            get
                return _EntityDescriptor
            end get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Assign ACTField and HostFramework before this property, because setting a non-null
        ''' manager runs the field lookup at once.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            get
                return _EntityManager
            end get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then
                    ' Clearing the manager to Nothing skips the lookup and leaves any descriptor
                    ' already found in place.
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value

                'If the BindingSource isn't Nothing, register the events
                If Not value Is Nothing Then
                    ' Removing before adding keeps a repeated assignment of the same source from
                    ' attaching the handler twice.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

                    'If the BindingSource is being changed to Nothing, unregister the events
                ElseIf Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            get
                return _EntityList
            end get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property


        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            get
                ' Throws NullReferenceException when no EntityDescriptor has been set.
                return EntityDescriptor.DisplayName
            end get
        End Property

        <Browsable(False)> _
            Public Property EntityIcon() As Icon
            get
                return _EntityIcon
            end get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            get
                return _EntityBitMap
            end get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

#End Region

#Region "Bound Function"

        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As FieldDataType = FieldDataType.String
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Gets\sets the name of the ACT! field that this control is bound to.
        ''' </summary>
        ''' <value>A string containing the name of the ACT! field that this control is bound to.</value>
        <Browsable(True)> _
         <Category("ACT!")> _
        <Description("Set the ACT! field to bind to")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            get
                Return _ACTField
            end get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Browsable(True)> _
      <Category("ACT!")> _
      <Description("The users and/or teams which have privileges to this feild")> _
     <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' Gets\sets the ACT! field descriptor
        ''' </summary>
        ''' <value>A CustomEntityFieldDescriptor containing the ACT! field descriptor for this control.</value>
        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            get
                return _ACTFieldDescriptor
            end get

            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the type of the associated ACT! field. Not browsable in the designer.
        ''' </summary>
        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType
            get
                return _ACTFieldType
            end get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        <Category("ACT!")> _
        <Browsable(False)> _
         <Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Category("ACT!")> _
         <Description("Can the end-user remove this control from the form.")> _
        <Browsable(False)> _
        <DefaultValue(True)> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the ACT! field descriptor (This is just a Shell to avoid conflicts with other code)
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            get
                return _ACTFieldDescriptor
            end get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        ''' <summary>
        ''' Returns the Enabled property of ControlInfoGallanex
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' A False value reads the parent's back colour, so the control must already have a
                ' parent or this throws.
                If Not value Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    ' The enabled state is always drawn on white, whatever BackColor was set
                    ' before.
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Returns the Visible property of ControlInfoGallanex
        ''' </summary>
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property
        <Category("Custom")> _
            <Browsable(True)> _
            Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " GALLANEX Added Code "

        'Add red and blue dots if this control is not bound or visible
        Private imgNotEnabled As Bitmap = CType(Nothing, Bitmap)   'This bitmap draws a red dot on the control to indicate that the control is not enabled on the form
        Private imgNotVisible As Bitmap = CType(Nothing, Bitmap) 'This bitmap draws a blue dot on the control to indicate that the control is not visible 
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty


        ''' <summary>
        ''' Draws each marker in the bottom-right corner of the area being repainted. With a 200 by
        ''' 20 clip and an 8 by 8 marker, it lands at (192, 12).
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If

            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If

        End Sub

        Public Sub New()
            MyBase.New()

            Me.LinkType = usrTextBoxLinked.LinkTypes.Email
            If Me.DesignMode Then
                ' Resource names must match the embedded file names exactly. A missing resource
                ' gives a null stream, and the Bitmap constructor then throws.
                imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                ' Fuchsia pixels in the marker images become transparent, so only the dot shows
                ' over the text.
                imgNotEnabled.MakeTransparent(Color.Fuchsia)
                imgNotVisible.MakeTransparent(Color.Fuchsia)
                ' Without UserPaint a text box does not raise Paint, so MyPaint would not run.
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Me.Paint, AddressOf MyPaint
            End If

        End Sub

        Private Sub SetVisibleControls()
        End Sub

#End Region

#Region "Set Properties of Controls"

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Sets the ACTFieldDescriptor property for this control
        ''' </summary>
        ''' <param name="sender">The object that triggered this event</param>
        ''' <remarks>This property simulates the code that Microsoft writes for their control when you bind an "Address --> Street" control to a smartform field</remarks>
        Private Sub RefreshUI(ByVal sender As Object)
            ' The whole lookup sits in one Try, so a missing manager or a failed lookup is logged
            ' and never reaches the caller. Once a descriptor is found, later calls return at
            ' once. A failed lookup leaves it Nothing, so every later call tries again.
            Try
                'only run this procedure once
                If Not ACTFieldDescriptor Is Nothing Then Return
                ' Calls from CurrentItemChanged that arrive before a manager is assigned end here
                ' and only add a log entry.
                If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")

                ' The result is kept in ACTFieldDescriptor and reused by every later call.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, Me.EntityManager)
                If Not ACTFieldDescriptor Is Nothing Then
                    'Set any information about this control based on the newly obtained ACTFieldDescriptor here
                    Call SetAttributes.bi(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager)
                    SetVisibleControls()
                    Return
                Else
                    ' Names starting with "ACTIVITY " or "TBL_ACTIVITY ", trailing space included,
                    ' stay shown without a descriptor. Every other unmatched field is disabled and
                    ' hidden.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' The field name goes into the log so the failing binding can be identified.
                Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try
        End Sub

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' sender is passed on, but RefreshUI does not read it.
            RefreshUI(sender)
        End Sub

#End Region

    End Class

End Namespace
