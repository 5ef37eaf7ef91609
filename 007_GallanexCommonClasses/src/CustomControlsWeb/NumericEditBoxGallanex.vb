' Two web edit controls, derived from the Janus GridEX numeric editors, hold the same ACT! binding
' state and turn designer-style strings into CSS style entries. Size and Location parse "a, b"
' pairs, and Font parses a font description, into Style. Binding runs through RefreshUI. Assigning
' EntityManager, or a current-item change on the assigned BindingSource, makes it resolve ACTField
' to a field descriptor. That descriptor is cached in ACTFieldDescriptor and stops further
' lookups, so ACTField and HostFramework must be set before EntityManager. The integer up-down
' class differs mainly in exposing ValueInteger, an Object wrapper that coerces bound values to
' Int32.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Web
Imports System.Web.UI
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Namespace CustomControlsWeb

    ''' <summary>
    ''' Web numeric edit box that borrows the toolbox icon of the Windows Forms NumericEditBox type
    ''' and adds ACT! field binding on top of the inherited value editing.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))> _
      Public Class NumericEditBoxGallanex
        Inherits Janus.Web.GridEX.EditControls.NumericEditBox

#Region "Constructors and Events"


        ''' <summary>
        ''' Adds no setup of its own, so every ACT! property starts at its field default until a
        ''' host assigns it.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' RefreshUI calls this only after a successful lookup; with an empty body that call
        ''' changes nothing.
        ''' </summary>
        Private Sub SetVisibleControls()
        End Sub

#End Region


#Region "Properties"


#Region "Location/Size/Font"
        ''' <summary>
        ''' Round-trips with the px unit the setter adds: setting "120, 24" reads back as "120px,
        ''' 24px".
        ''' </summary>
        <Browsable(False)> _
        Public Property Size As String
            Get
                Return Style("Width") & ", " & Style("Height")
            End Get

            Set(value As String)
                ' Value is "width, height": "120, 24" or "120px, 24px" gives Width 120px and Height
                ' 24px. Without a comma, Height is written and then the Width line throws.
                Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Stripping "px" before appending it again means "120px" and "120" both end as
                ' "120px", never "120pxpx".
                Style("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        ''' <summary>
        ''' Same parsing as Size, in "left, top" order: "10, 20" sets Left 10px and Top 20px and
        ''' reads back as "10px, 20px".
        ''' </summary>
        <Browsable(False)> _
        Public Property Location As String
            Get
                Return Style("Left") & ", " & Style("Top")
            End Get

            Set(value As String)
                ' IndexOf returns -1 when there is no comma, so Top takes the whole string. The
                ' Left line then throws ArgumentOutOfRangeException, leaving Top already changed.
                Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        ''' <summary>
        ''' Holds the text exactly as assigned; the getter returns it rather than rebuilding it from
        ''' the Style entries.
        ''' </summary>
        Private _Font As String
        <Browsable(False)> _
        Public Property Font As String
            Get
                Return _Font
            End Get
            Set(value As String)
                Dim aFont As Drawing.Font
                ' The TypeDescriptor converter for System.Drawing.Font parses the same text the
                ' designer shows for a font.
                Dim converter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Drawing.Font))
                ' Parsed with CurrentUICulture. "Arial, 9pt, style=Bold" gives font-family Arial,
                ' font-size 9pt and font-weight 700.
                aFont = converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value)
                ' Stored only after the parse succeeded, so text the converter rejects throws
                ' before either _Font or Style changes.
                _Font = value
                Style("font-family") = aFont.Name
                ' Invariant formatting keeps a dot in the CSS size: 9.75 becomes "9.75pt" even
                ' where the UI culture writes "9,75".
                Style("font-size") = aFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                If aFont.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
                If aFont.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
                If aFont.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
                ' Strikeout keeps an underline in text-decoration, and entries the font lacks are
                ' removed.
                If aFont.Strikeout Then Style("text-decoration") = If(aFont.Underline, "underline line-through", "line-through")
                ' Only the copied name, size and flags outlive the parsed Font, so it is disposed
                ' at once.
                aFont.Dispose()
            End Set
        End Property
#End Region


#Region "ACT! Interface Properties"
        ''' <summary>
        ''' Always the constant "Value", the inherited numeric property; the up-down class below
        ''' returns "ValueInteger" instead.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName As String
            Get
                Return "Value"
            End Get
        End Property

        ''' <summary>
        ''' Read only as an argument RefreshUI passes to SetAttributes.bi after a successful lookup.
        ''' </summary>
        Private _HostFramework As ActFramework
        <Browsable(False)> _
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; no code in this class reads it besides the getter.
        ''' </summary>
        Private _EntityName As String = String.Empty
        <TypeConverter(GetType(Classes.CustomControls.ACTTableTypeConverterWithEntity)), _
         Category("ACT!"), _
         Browsable(True)> _
        Public Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        ''' <summary>
        ''' Read only by EntityDisplayName.
        ''' </summary>
        Private _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)> _
        Public Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property


        ''' <summary>
        ''' Supplies both the alias lookup and the SetAttributes.bi call in RefreshUI; while it is
        ''' Nothing, RefreshUI throws internally and only logs.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' The field is resolved as soon as a manager is assigned. Set ACTField and
                ' HostFramework before this property, because a descriptor found here is never
                ' looked up again.
                _EntityManager = value
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property


        Private _EntityBindingSource As BindingSource
        <Browsable(False)> _
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detaching from the previous source first means that replacing or clearing the
                ' source leaves no EntityChanged handler behind on the old one.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    'Fire if entity in entitybindingsource is changed
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    ' Removing before adding keeps a single subscription even when the same source
                    ' is assigned again.
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored only; nothing in this class iterates or reads it.
        ''' </summary>
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Throws NullReferenceException until EntityDescriptor has been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        ''' <summary>
        ''' Kept for hosts; the control itself never draws it.
        ''' </summary>
        Private _EntityIcon As Icon
        <Browsable(False)> _
        Public Property EntityIcon As Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(ByVal value As Icon)
                Me._EntityIcon = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; MyPaint uses the separate marker images, not this one.
        ''' </summary>
        Private _EntityBitMap As Bitmap
        <Browsable(False)> _
        Public Property EntityBitMap As Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        ''' <summary>
        ''' The alias handed to GetFieldDescriptorByAlias and tested for the activity prefixes.
        ''' Changing it after a descriptor is cached has no effect on binding.
        ''' </summary>
        Private _ACTField As String = String.Empty
        <TypeConverter(GetType(Classes.CustomControls.ACTCustomTableFieldList))> _
        <Category("ACT!")> _
        <Browsable(True)> _
        <Description("Set the ACT! field to bind to")> _
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; no member here checks it.
        ''' </summary>
        Private _ACTSecurity As String = String.Empty
        <Description("The users and/or teams which have privileges to this feild"), _
        Category("ACT!"), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor)), _
         Browsable(True)> _
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' Acts as the cache that decides whether RefreshUI does any work. Assigning Nothing lets
        ''' the next EntityManager assignment or current-item change look the field up again.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)> _
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; no member in this class reads it.
        ''' </summary>
        Dim _ACTFieldType As Database.FieldDataType = CType(7, Database.FieldDataType)
        <Browsable(False)> _
        Public Property ACTFieldType As Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; RefreshUI binds regardless of this flag.
        ''' </summary>
        Private _ACTBindable As Boolean = True
        <Description("Is this control bindable to an ACT! field "), _
         Category("ACT!"), _
         Browsable(False)> _
        Public Property ACTBindable As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to True, so the String getter returns "True" until a value is written.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        <DefaultValue(True), Description("Can the end-user remove this control from the form."), _
         Category("ACT!"), _
         Browsable(False), _
         TypeConverter(GetType(Classes.CustomControls.DesignerTypeConverter))> _
        Public Property ACTisRemovable As String
            Get
                ' Stored as Boolean but exposed as String. Reads return "True" or "False", and a
                ' write of text that is not a Boolean literal throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                ' Returns the same descriptor as ACTFieldDescriptor. Writes are discarded, so
                ' assign ACTFieldDescriptor instead.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property


#End Region


#Region "Custom Variables"

        ''' <summary>
        ''' Read only by MyPaint, which draws them in the corner while the control is disabled.
        ''' </summary>
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
#End Region


        ''' <summary>
        ''' Defaults to True; RefreshUI and MyPaint consult the inherited Enabled, not this flag.
        ''' </summary>
        Private _isEnabled As Boolean = True
        <Browsable(False)> _
        Public Overloads Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Only True has a visible effect, a white background. False just stores the flag,
                ' leaving the inherited Enabled and the colour as they were.
                If value = True Then
                    Me.BackColor = Color.White
                End If
            End Set
        End Property

        ''' <summary>
        ''' No other member reads this flag.
        ''' </summary>
        Private _isVisible As Boolean = True
        <Browsable(False)> _
        Public Overloads Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Stores the flag only; the inherited Visible is not changed.
                _isVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Kept in its own field; nothing in this class renders it.
        ''' </summary>
        Private _tooltip As String = String.Empty
        <Browsable(True)> _
        <Category("ACT!")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
            End Set
        End Property

#End Region


#Region "Methods"

        ''' <summary>
        ''' Paint handler in the Windows Forms signature that overlays marker images while the
        ''' control is disabled. Positions use the clip rectangle's width and height, not its
        ''' origin.
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Not Me.Enabled Then
                ' Places the image so its bottom-right corner meets the clip rectangle's corner. A
                ' 100x20 clip and a 16x16 image draw at (84, 4).
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Not Me.Enabled Then
                ' Uses the same bottom-right formula, so when the images are the same size this
                ' one covers the first.
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        ''' <summary>
        ''' Resolves ACTField to a field descriptor through EntityManager. Once a descriptor is
        ''' held, every later call returns at once, so later changes to ACTField or EntityManager
        ''' are not picked up. Any failure, including a missing manager, is logged here and not
        ''' rethrown.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            ' Any throw from the lookup or from SetAttributes.bi stops here, so neither the
            ' EntityManager setter nor the CurrentItemChanged event ever sees it.
            Try
                If Not ACTFieldDescriptor Is Nothing Then
                    Exit Sub
                End If
                ' A current-item change that arrives before EntityManager is set ends here and is
                ' only logged; the control stays as it was.
                If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                ' The result goes through ACTFieldDescriptor, so a Nothing result leaves the cache
                ' empty and the next trigger retries.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)
                If Not ACTFieldDescriptor Is Nothing Then
                    ' Reached only on a successful lookup, so this runs at most once per control.
                    Classes.CustomControls.SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, EntityManager)
                    SetVisibleControls()
                Else
                    ' When no descriptor is found, the control is disabled and hidden. Fields
                    ' starting with "ACTIVITY " or "TBL_ACTIVITY " (trailing space included) are
                    ' the exception and are left as they are. Nothing in this method sets Enabled
                    ' or Visible back to True.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        ' With ACTField "CONTACT X" unresolved, the control is disabled and
                        ' hidden; with "TBL_ACTIVITY X" it stays as it was. An ACTField of Nothing
                        ' throws at the StartsWith test and is caught below.
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' VB string concatenation treats a Nothing ACTField as empty, so the message is
                ' still built.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Each current-item change retries the lookup, but only while no descriptor has been
        ''' found.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' RefreshUI ignores the sender it is given.
            RefreshUI(sender)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Web integer up-down that borrows the Windows Forms NumericUpDown toolbox icon and carries
    ''' the same ACT! binding state as the numeric box above.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.NumericUpDown))> _
        Public Class NumericUpDownGallanex
        Inherits Janus.Web.GridEX.EditControls.IntegerUpDown

#Region "Constructors and Events"

        ''' <summary>
        ''' No setup of its own, so all ACT! state starts at its field defaults.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Called by RefreshUI only after a successful lookup; its empty body changes nothing.
        ''' </summary>
        Private Sub SetVisibleControls()
        End Sub

#End Region


#Region "Properties"

#Region "Location/Size/Font"
        <Browsable(False)> _
        Public Property Size As String
            Get
                ' Reads back with px units: setting "80, 22" gives "80px, 22px".
                Return Style("Width") & ", " & Style("Height")
            End Get

            Set(value As String)
                ' "width, height" order. Without a comma, Height is written before the Width line
                ' throws.
                Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        ''' <summary>
        ''' "left, top" order: "10, 20" sets Left 10px and Top 20px.
        ''' </summary>
        <Browsable(False)> _
        Public Property Location As String
            Get
                Return Style("Left") & ", " & Style("Top")
            End Get

            Set(value As String)
                ' With no comma, Top takes the whole text and the Left line throws
                ' ArgumentOutOfRangeException, leaving Top already changed.
                Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        ''' <summary>
        ''' Returned exactly as assigned, not rebuilt from Style.
        ''' </summary>
        Private _Font As String
        <Browsable(False)> _
        Public Property Font As String
            Get
                Return _Font
            End Get
            Set(value As String)
                Dim aFont As Drawing.Font
                ' The standard FontConverter parses the designer's font text.
                Dim converter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Drawing.Font))
                ' Parsed with CurrentUICulture. "Arial, 9pt, style=Bold" gives Arial, 9pt and
                ' weight 700.
                aFont = converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value)
                ' Set only after parsing succeeds, so bad text changes neither _Font nor Style.
                _Font = value
                Style("font-family") = aFont.Name
                ' Invariant culture keeps a dot in the CSS size, giving "9.75pt" in any UI
                ' culture.
                Style("font-size") = aFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                If aFont.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
                If aFont.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
                If aFont.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
                ' Strikeout keeps an underline, and entries the font lacks are removed.
                If aFont.Strikeout Then Style("text-decoration") = If(aFont.Underline, "underline line-through", "line-through")
                ' Only copied values remain, so the parsed Font is disposed.
                aFont.Dispose()
            End Set
        End Property
#End Region

#Region "ACT! Interface Properties"
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName As String
            Get
                ' Names ValueInteger, the wrapper below, rather than the inherited Value.
                Return "ValueInteger"
            End Get
        End Property

        ''' <summary>
        ''' Typed Object so DBNull, strings and decimals can be assigned. The getter converts the
        ''' inherited Value with Convert.ToInt32 and returns it boxed as Integer.
        ''' </summary>
        Public Property ValueInteger As Object
            Get
                Return Convert.ToInt32(Me.Value)
            End Get
            Set(ByVal newValue As Object)
                ' DBNull becomes 0. Convert.ToDecimal also turns Nothing into 0.
                If newValue Is DBNull.Value Then
                    ' A database null clears the control to 0 instead of throwing.
                    Me.Value = 0
                Else
                    ' Going through Decimal accepts numeric strings and fractions.
                    ' Convert.ToInt32(Decimal) rounds to the nearest even number: 2.5 gives 2, 3.5
                    ' gives 4 and 12.7 gives 13. Values outside the Int32 range throw
                    ' OverflowException.
                    Me.Value = Convert.ToInt32(Convert.ToDecimal(newValue))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Used only as an argument RefreshUI passes to SetAttributes.bi.
        ''' </summary>
        Private _HostFramework As ActFramework
        <Browsable(False)> _
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; nothing here reads it.
        ''' </summary>
        Private _EntityName As String = String.Empty
        <TypeConverter(GetType(Classes.CustomControls.ACTTableTypeConverterWithEntity)), _
        Category("ACT!"), _
        Browsable(True)> _
        Public Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        ''' <summary>
        ''' Read only by EntityDisplayName.
        ''' </summary>
        Private _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)> _
        Public Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property


        ''' <summary>
        ''' Needed by both the alias lookup and SetAttributes.bi; while it is Nothing, RefreshUI
        ''' logs instead of binding.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Set ACTField and HostFramework first, because this assignment resolves the field
                ' at once and a found descriptor is kept for good.
                _EntityManager = value
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property


        Private _EntityBindingSource As BindingSource
        <Browsable(False)> _
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Unhooks the old source before switching, so a replaced or cleared source stops
                ' calling EntityChanged.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    'Fire if entity in entitybindingsource is changed
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    ' Remove-then-add keeps one subscription when the same source is assigned
                    ' twice.
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored only.
        ''' </summary>
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property


        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Throws NullReferenceException until EntityDescriptor is set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        ''' <summary>
        ''' Stored for hosts; never drawn by this control.
        ''' </summary>
        Private _EntityIcon As Icon
        <Browsable(False)> _
        Public Property EntityIcon As Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(ByVal value As Icon)
                Me._EntityIcon = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; MyPaint draws the marker images instead.
        ''' </summary>
        Private _EntityBitMap As Bitmap
        <Browsable(False)> _
        Public Property EntityBitMap As Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        ''' <summary>
        ''' Alias passed to GetFieldDescriptorByAlias and tested for the activity prefixes; edits
        ''' after a descriptor is cached have no effect.
        ''' </summary>
        Private _ACTField As String = String.Empty
        <TypeConverter(GetType(Classes.CustomControls.ACTCustomTableFieldList))> _
        <Category("ACT!"), _
         Description("Set the ACT! field to bind to"), _
         Browsable(True)> _
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; no member here checks it.
        ''' </summary>
        Private _ACTSecurity As String = String.Empty
        <Description("The users and/or teams which have privileges to this feild"), _
        Category("ACT!"), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor)), _
         Browsable(True)> _
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' The cache RefreshUI tests first; setting it to Nothing allows a fresh lookup on the next
        ''' trigger.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)> _
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; no member in this class reads it.
        ''' </summary>
        Private _ACTFieldType As Database.FieldDataType = CType(7, Database.FieldDataType)
        <Browsable(False)> _
        Public Property ACTFieldType As Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Stored only; binding proceeds regardless of it.
        ''' </summary>
        Private _ACTBindable As Boolean = True
        <Description("Is this control bindable to an ACT! field "), _
         Category("ACT!"), _
         Browsable(False)> _
        Public Property ACTBindable As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to True, so the getter reads "True" until written.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        <DefaultValue(True), Description("Can the end-user remove this control from the form."), _
         Category("ACT!"), _
         Browsable(False), _
         TypeConverter(GetType(Classes.CustomControls.DesignerTypeConverter))> _
        Public Property ACTisRemovable As String
            Get
                ' Boolean stored, String exposed. Non-Boolean text throws InvalidCastException on
                ' write.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                ' Mirrors ACTFieldDescriptor; assignments here are discarded.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property


        ''' <summary>
        ''' Defaults to True; RefreshUI and MyPaint use the inherited Enabled instead.
        ''' </summary>
        Private _isEnabled As Boolean = True
        <Browsable(False)> _
        Public Overloads Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Only True changes the look (white background). False leaves the inherited
                ' Enabled untouched.
                If value = True Then
                    Me.BackColor = Color.White
                End If
            End Set
        End Property

        ''' <summary>
        ''' No other member reads it.
        ''' </summary>
        Private _isVisible As Boolean = True
        <Browsable(False)> _
        Public Overloads Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Flag only; the inherited Visible is unchanged.
                _isVisible = value
            End Set
        End Property


        ''' <summary>
        ''' Kept in its own field; nothing here renders it.
        ''' </summary>
        Private _tooltip As String = String.Empty
        <Browsable(True)> _
        <Category("ACT!")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
            End Set
        End Property

#End Region

#Region "Custom Variables"

        ''' <summary>
        ''' Read only by MyPaint while the control is disabled.
        ''' </summary>
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
#End Region

#End Region

#Region "Methods"

        ''' <summary>
        ''' Windows Forms paint handler that overlays marker images while the control is disabled,
        ''' placed by the clip rectangle's size only.
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Not Me.Enabled Then
                ' Bottom-right placement: a 100x20 clip and a 16x16 image draw at (84, 4).
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Not Me.Enabled Then
                ' Drawn with the same bottom-right formula, so an image of equal size covers the
                ' first.
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        ''' <summary>
        ''' Same rule as the numeric box: the lookup happens once, the early exit blocks
        ''' re-resolution, and errors are logged, not rethrown.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            ' Exceptions from the lookup or from SetAttributes.bi are contained here and never
            ' reach the setter or the event raiser.
            Try
                If Not ACTFieldDescriptor Is Nothing Then
                    Exit Sub
                End If
                ' A current-item change before EntityManager is assigned reaches this throw and is
                ' only logged.
                If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                ' A Nothing result keeps the cache empty, so the next EntityManager assignment or
                ' current-item change retries.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)
                If Not ACTFieldDescriptor Is Nothing Then
                    ' Reached only after a successful lookup, and the cache then blocks every
                    ' later one.
                    Classes.CustomControls.SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, EntityManager)
                    SetVisibleControls()
                Else
                    ' Unresolved fields other than those starting with "ACTIVITY " or
                    ' "TBL_ACTIVITY " are disabled and hidden, and this method never re-enables
                    ' them.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        ' With "CONTACT X" unresolved the control is disabled and hidden;
                        ' "ACTIVITY X" is left alone. An ACTField of Nothing throws at StartsWith
                        ' and is logged below.
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' A Nothing ACTField concatenates as empty, so the log message is still built.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Forwards every current-item change to RefreshUI, which ignores the sender and returns at
        ''' once once a descriptor is cached.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub

#End Region

    End Class


End Namespace
