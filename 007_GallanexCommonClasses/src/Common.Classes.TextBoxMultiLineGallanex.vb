Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Hooks = Gallanex.Common.Hooking
Imports Gallanex.Common.SimpleEntry
''' <summary>
''' Designer component that only owns a components container. It shares its name with the
''' TextBox control below but sits in a different namespace.
''' </summary>
Friend Class TextBoxMultiLineGallanex


	Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New(ByVal container As System.ComponentModel.IContainer)
		MyClass.New()

		'Required for Windows.Forms Class Composition Designer support
		If Not (container Is Nothing) Then
			' Adding to the container means this component is disposed along with the
			' container that owns it.
			container.Add(Me)
		End If

	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

	End Sub

	'Component overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Child components are disposed only on an explicit Dispose, not from a finalizer.
		Try
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
			End If
		Finally
			' Base Dispose sits in Finally so it runs even if disposing the child components
			' throws.
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Component Designer
	'It can be modified using the Component Designer.  Do not modify it
	'using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		components = New System.ComponentModel.Container
	End Sub

#End Region

End Class

Namespace CustomControls
    ''' <summary>
    ''' Multi-line text box bound to one custom-entity field. It follows the same lookup and
    ''' hide-on-no-match rules as TextBoxLinkedGallanex, and Value converts the text to the type
    ''' chosen in ValueType.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))> _
     Public Class TextBoxMultiLineGallanex
		Inherits System.Windows.Forms.TextBox

#Region "Form Function"

		Private _EntityName As String = String.Empty
		Private _EntityDescriptor As CustomEntityDescriptor
		Private _EntityBindingSource As BindingSource
		Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
		Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
		Private _EntityIcon As Icon
		Private _EntityBitMap As Bitmap

		<Browsable(False)> _
		Public ReadOnly Property ACTPropertyName() As String
			'Return the name of the property on the host's 
			get
				return "Text"
			end get
		End Property
		''' <summary>
		''' Returns the ACTProperty of the product as the type chosen in <see cref="ValueType" />
		''' </summary>
		Public Property Value() As Object
			Get
				' Empty text gives Nothing, not zero.
				If Me.Text <> String.Empty Then
					Try
						' Any failed conversion, whether bad format or out of range, returns
						' Nothing instead of throwing. "300" with _Byte and "-5" with _UInt32 both
						' give Nothing.
						Select Case ValueType
							Case ValueTypes._Byte
								Return Convert.ToByte(Me.Text)
							Case ValueTypes._Decimal
								Return Convert.ToDecimal(Me.Text)
							Case ValueTypes._Double
								Return Convert.ToDouble(Me.Text)
							Case ValueTypes._Int16
								Return Convert.ToInt16(Me.Text)
							Case ValueTypes._Int32
								Return Convert.ToInt32(Me.Text)
							Case ValueTypes._Int64
								Return Convert.ToInt64(Me.Text)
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
							' Reached only when an integer outside 1 to 11 has been cast to
							' ValueTypes.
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
				'if value can be a number (else there is something wrong and dont set the value.)
				If Not value Is Nothing Then Me.Text = value.ToString
			End Set
		End Property
		''' <summary>
		''' Numbering starts at 1, so 0 is not a member and a zero-valued ValueType converts
		''' nothing.
		''' </summary>
		Public Enum ValueTypes As Integer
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
		''' Decimal is the default, so an unchanged box accepts fractions such as "2.75".
		''' </summary>
		Private _ValueType As ValueTypes = ValueTypes._Decimal
		Public Property ValueType() As ValueTypes
			Get
				Return _ValueType
			End Get
			Set(ByVal value As ValueTypes)
				_ValueType = value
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

		<Browsable(False)> _
		Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
			get
				return _EntityManager
			end get
			Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
				' Assign ACTField and HostFramework before this property, because setting a
				' non-null manager runs the field lookup at once.
				_EntityManager = value
				If Not value Is Nothing Then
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
		<TypeConverter(GetType(ACTCustomTableFieldList))> _
		<Description("Set the ACT! field to bind to")> _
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

		<Browsable(False)> _
		<Category("ACT!")> _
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
		<Browsable(False)> _
			<Description("Can the end-user remove this control from the form.")> _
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
				' A False value reads the parent's back colour, or the inherited default when there is
				' no parent yet.
				If Not value Then
					If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
				Else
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


		Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

		End Sub

		Public Sub New()
			MyBase.new()

			If Me.DesignMode Then
				' Resource names must match the embedded file names exactly. A missing resource
				' gives a null stream, and the Bitmap constructor then throws.
				imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
				imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
				imgNotEnabled.MakeTransparent(Color.Fuchsia)
				imgNotVisible.MakeTransparent(Color.Fuchsia)
				' Without UserPaint a text box does not raise Paint, so the handler would not run.
				Me.SetStyle(ControlStyles.UserPaint, True)
				AddHandler Me.Paint, AddressOf MyPaint
			End If

			' Multiline comes before Height because a single-line text box sizes itself to its
			' font and would not keep a height of 44.
			Me.Multiline = True
			Me.ScrollBars = ScrollBars.Both
			' The starting size is 200 by 44 pixels. Sizes set in the designer are applied after
			' the constructor and replace these.
			Me.Height = 44
			Me.Width = 200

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
			' The whole lookup sits in one Try, so a missing manager or a failed lookup is only
			' logged. A found descriptor makes later calls return at once, and a failed one is
			' retried on every call.
			Try
				'only run this procedure once
				If Not ACTFieldDescriptor Is Nothing Then Return
				If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")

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
			RefreshUI(sender)
		End Sub
#End Region

	End Class

End Namespace
