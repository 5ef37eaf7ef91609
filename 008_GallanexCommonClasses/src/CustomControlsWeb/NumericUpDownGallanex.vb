' An integer up-down web control that holds the same field-binding settings as the numeric edit
' box and maps designer strings for size, position and font onto inline style entries. A binder is
' pointed at ValueInteger, which turns database nulls into 0 and other values into a rounded
' integer before storing them in the inherited Value. EntityManager's setter and the binding
' source's CurrentItemChanged event both run RefreshUI. RefreshUI resolves the ACTField alias once
' and caches the descriptor, so ACTField must hold the alias before a manager is assigned.
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace CustomControlsWeb

    ''' <summary>
    ''' The toolbox picture comes from the desktop NumericUpDown type, while the class derives from
    ''' the web integer up-down control.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.NumericUpDown))> _
        Public Class NumericUpDownGallanex
        Inherits Janus.Web.GridEX.EditControls.IntegerUpDown

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As Act.Framework.ActFramework
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Filled by RefreshUI; while it is non-null, RefreshUI performs no lookup at all.
        ''' </summary>
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Integer
        Private _ACTBindable As Boolean = True
        ''' <summary>
        ''' Kept as a Boolean although ACTisRemovable exposes it as a String.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty 'This is the list of teams and users who can have access to the field and update it

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        ''' <summary>
        ''' Separate from the inherited Enabled, which RefreshUI switches off directly when a lookup
        ''' fails.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True

        Private _tooltip As String = String.Empty


        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Returns "Width, Height" from the style, e.g. "80px, 22px", which the setter
                ' parses back to the same values.
                Return Me.Style("Width") & ", " & Me.Style("Height")
            End Get
            Set(ByVal Value As String)
                ' Width is the text before the first comma and height is the trimmed text after
                ' it. "120, 20" or "120px, 20px" gives Width 120px and Height 20px. A value with no
                ' comma throws.
                Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Width is cut from the untrimmed text before the comma; removing "px" before
                ' appending it means "80px" stays "80px" rather than becoming "80pxpx".
                Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Left then Top, in the same comma-separated form as Size.
                Return Me.Style("Left") & ", " & Me.Style("Top")
            End Get
            Set(ByVal Value As String)
                ' "15, 40" gives Top 40px and Left 15px. Without a comma, Top is written from the
                ' whole text and the Left step then throws.
                Me.Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Me.Style("Left") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        Private _Font As String
        <Browsable(False)> _
        Public Property Font() As String
            Get
                Return _Font
            End Get
            Set(ByVal Value As String)
                Dim objFont As System.Drawing.Font
                Dim objTypeConverter As System.ComponentModel.TypeConverter


                objTypeConverter = ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' Parsing uses the current UI culture; unparseable text throws before _Font or the
                ' style is touched.
                objFont = objTypeConverter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, Value)
                _Font = Value

                Me.Style("font-family") = objFont.Name
                ' Invariant formatting keeps the size as, for example, "9.75pt" whatever the UI
                ' culture's decimal separator.
                Me.Style("font-size") = objFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' Entries the font lacks are removed, so a later plain font drops the weight or
                ' style set earlier.
                If (objFont.Bold) Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
                If (objFont.Italic) Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
                If (objFont.Underline) Then Me.Style("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
                ' Underline and strikeout share text-decoration, so a font with both gets both
                ' values.
                If (objFont.Strikeout) Then Me.Style("text-decoration") = If(objFont.Underline, "underline line-through", "line-through")
                ' The Font object is used only to read attributes, so it is released as soon as
                ' they are copied.
                objFont.Dispose()
            End Set
        End Property

        ''' <summary>
        ''' Returns the property name of the user control that I am binding to
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' Binding targets ValueInteger rather than the inherited Value, so every bound
                ' write passes through its null and rounding handling.
                Return "ValueInteger"

            End Get
        End Property

        ''' <summary>
        ''' Typed as Object so a binder can pass DBNull or any numeric type; reads return the
        ''' current value boxed as an Integer.
        ''' </summary>
        Public Property ValueInteger() As Object
            Get
                Return CType(Value, Integer)
            End Get
            Set(ByVal Value As Object)
                'If the table field is null set the control's value to 0
                If Value Is DBNull.Value Then
                    Me.Value = 0
                Else
                    ' The parameter named Value hides the inherited property, hence Me.Value.
                    ' Conversion goes through Decimal and VB round-half-to-even: 7 stays 7, "12"
                    ' becomes 12, 2.5 becomes 2 and 3.5 becomes 4. Nothing converts to 0, and a
                    ' number outside Integer range throws OverflowException.
                    Me.Value = CType(Convert.ToDecimal(Value), Integer)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only calls the base constructor; all binding state starts from the field defaults above.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Run by RefreshUI after a descriptor is found and the attributes call is made; the empty
        ''' body adds no effect.
        ''' </summary>
        Private Sub SetVisibleControls()

        End Sub

#Region " Advanced Properties  "
        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get

            Set(ByVal value As Act.Framework.ActFramework)
                ' Only Nothing matters here: it unsubscribes EntityChanged from the binding
                ' source. Giving a framework back does not resubscribe it.
                _HostFramework = value
                If value Is Nothing Then
                    If Me.EntityBindingSource Is Nothing Then Exit Property
                    RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(True), _
          Category("ACT!"), _
         TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
       Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property


        <Browsable(True)> _
           Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property


        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get

            Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Runs RefreshUI immediately with no sender, so the alias in ACTField must already
                ' be set.
                If Not value Is Nothing Then RefreshUI(Nothing)

            End Set
        End Property

        <Browsable(False)> _
      Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get

            Set(ByVal value As BindingSource)
                ' Unhooking the previous source keeps it from driving refreshes after it is
                ' replaced.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Remove-then-add keeps a single subscription if the same source is assigned
                    ' again.
                    RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

                Else
                    If Not EntityBindingSource Is Nothing Then RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get

            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Needs EntityDescriptor set; otherwise the read throws NullReferenceException.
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

#Region "ACT Table field properties"
        <Browsable(True), _
        Category("ACT!"), _
              TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList)), _
              [Description]("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                ' Stored as text only; RefreshUI turns it into a descriptor, and after that a
                ' changed alias is ignored until ACTFieldDescriptor is reset to Nothing.
                _ACTField = value
            End Set
        End Property

        <Browsable(True), _
 [Description]("The users and/or teams which have privileges to this feild"), _
        Category("ACT!"), _
   Editor(GetType(Gallanex.Common.Classes._ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property


        <Browsable(False)> _
       Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                ' Setting Nothing forces the next RefreshUI to look the alias up again; any other
                ' value makes it skip the lookup.
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        <Browsable(False), _
                  Category("ACT!"), _
                         [Description]("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

#End Region

        <Browsable(False), _
        Category("ACT!"), _
        DefaultValue(True), _
        TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), _
        [Description]("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                ' Text such as "true", "FALSE" or "0" converts; other text throws
                ' InvalidCastException and leaves the flag as it was.
                _ACTisRemovable = CType(value, Boolean)
            End Set
        End Property


        <Browsable(False)> _
Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Same cached descriptor as ACTFieldDescriptor; assignments to this property store
                ' nothing.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

            End Set
        End Property

        <Browsable(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' The flag is always kept. True also paints BackColor white, and False changes
                ' nothing else.
                _isEnabled = value
                If Not value Then Exit Property
                Me.BackColor = Drawing.Color.White
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Stores the flag alone; the inherited Visible is left as it is.
                _isVisible = value
            End Set
        End Property

#End Region

#Region " tool tip help"
        <Browsable(True), _
           Category("ACT!")> _
          Public Overrides Property ToolTip() As String
            Get
                ' Kept in a private field; the base ToolTip implementation is not called.
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' The sender is ignored, so a direct call from EntityManager and an event call act alike.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' After the first successful lookup this returns at once on every call.
                If Not ACTFieldDescriptor Is Nothing Then Exit Sub
                If EntityManager Is Nothing Then
                    ' No manager and no alias exits quietly. A named alias without a manager
                    ' throws into the Catch below, where it is only logged.
                    If ACTField = String.Empty Then Exit Sub
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                Else
                    ' A Nothing result is stored too, so the lookup repeats on each refresh until
                    ' it succeeds.
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                    If Not ACTFieldDescriptor Is Nothing Then
                        Gallanex.Common.Classes.CustomControls.SetAttributes.bp(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                        SetVisibleControls()
                    Else
                        'Don't hide it if it is a ACTIVITY or SCHEDULE field with an underlying field
                        If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                            Me.Enabled = False
                            Me.Visible = False
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Errors from the lookup or the attributes call stop here and are logged with the
                ' alias, so the caller never sees them.
                Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: " & "ACTFIELD:" & ACTField)

            End Try


        End Sub

        ''' <summary>
        ''' Each current-item change comes here; once a descriptor is cached, these calls return
        ''' without doing any work.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            'Entity Manager will only be set on the first row of a table.
            RefreshUI(sender)

        End Sub

    End Class


End Namespace
