' Two ASP.NET controls for ACT!-based forms are defined here. One is a drop-down of ACT! users
' that shows who created, last edited or manages the current custom sub-entity record. The other
' is a Janus calendar combo that exposes its date through DateValue. Both carry the same designer
' metadata (entity name, bound field, security, removability) and turn Windows Forms style Size,
' Location and Font strings into inline CSS entries. On the drop-down, a non-null EntityManager
' assignment or a change of the binding source's current item runs RefreshUI, which binds the user
' list from HostFramework on first use and then selects the user named by ACTField; HostFramework,
' ACTField and EntityBindingSource therefore need to be set before EntityManager.
Option Explicit On
Imports System.Linq
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Forms
Imports Act.Framework.Security
Imports Act.Framework.Users
Imports Gallanex.Common.Utilities
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace CustomControlsWeb
    ''' <summary>
    ''' Drop-down of ACT! users for one of three record-audit fields chosen by ACTField. 'Record
    ''' Creator' and 'Last Edited By' select by display name and leave the list disabled. 'Record
    ''' Manager' selects by user ID and leaves it enabled. Any other value disables the list. Items
    ''' show DisplayName and carry the user ID as their value.
    ''' </summary>
    <System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.ComboBox))> Public Class ACTUsersDropDown
        Inherits DropDownList

#Region "declare local variables"

        Private _value As String = String.Empty
        Private _EntityName As String = String.Empty

        Private _EntityDescriptor As CustomEntityDescriptor

        ''' <summary>
        ''' Source whose current item is the record being shown; the EntityBindingSource setter
        ''' wires its CurrentItemChanged event to EntityChanged.
        ''' </summary>
        Private _EntityBindingSource As Windows.Forms.BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap

        Private _ACTField As String = String.Empty
        Private _ACTFieldType As FieldDataType = FieldDataType.Alpha
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Boolean kept behind the String-typed ACTisRemovable property.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private _HostFramework As ActFramework
        ''' <summary>
        ''' Overlay bitmaps drawn by MyPaint; both start as Nothing.
        ''' </summary>
        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True

        Private _tooltip As String = String.Empty


#End Region


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property Size() As String
            Get
                ' Reads the inline style entries rather than the Width/Height properties,
                ' stripping 'px': Width '200px' and Height '24px' give '200, 24'. Missing entries
                ' yield empty parts, giving ', '.
                Return Microsoft.VisualBasic.Strings.Replace(Style("Width"), "px", "") & ", " & Microsoft.VisualBasic.Strings.Replace(Style("Height"), "px", "")
            End Get
            Set(ByVal value As String)
                ' Expects 'width, height'. For '200, 24' the comma is at index 3, so Height
                ' becomes '24px' and Width '200px'; only the height part is trimmed. Without a
                ' comma IndexOf returns -1, so Height receives the whole string plus 'px' and the
                ' Width line then throws ArgumentOutOfRangeException.
                Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
                Style("Width") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property Location() As String
            Get
                ' Unlike Size, the 'px' suffix is kept: after Location = '10, 20' this returns
                ' '10px, 20px'.
                Return Style("Left") & ", " & Style("Top")
            End Get
            Set(ByVal value As String)
                ' Same split as Size: the part after the comma goes to Top, the part before it to
                ' Left.
                Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
                Style("Left") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property Font() As String
            Get
                ' Returns the string last given to the setter, held in ViewState so it survives
                ' postbacks; the CSS entries are not read back.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal value As String)
                Dim fontToUse As System.Drawing.Font
                Dim converter As System.ComponentModel.TypeConverter
                converter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' FontConverter parses Windows Forms font text in the current UI culture, for
                ' example 'Arial, 9pt, style=Bold, Italic'. A parse failure throws here, before
                ' ViewState or any style entry is changed.
                fontToUse = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
                ViewState("Font") = value
                Style("font-family") = fontToUse.Name
                ' Size is in points, so 9pt Arial yields font-family 'Arial' and font-size '9pt'.
                Style("font-size") = fontToUse.Size.ToString & "pt"
                ' Each style flag either sets its CSS entry or removes it, so a font set earlier
                ' leaves no stale bold or italic behind.
                If fontToUse.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
                If fontToUse.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
                If fontToUse.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
                ' Runs after the underline line and overwrites it, so a font with both underline
                ' and strikeout renders only 'line-through'.
                If fontToUse.Strikeout Then Style("text-decoration") = "line-through"
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public ReadOnly Property ACTPropertyName As Object
            Get
                ' Names the property that carries this control's value; the calendar control
                ' answers 'DateValue'.
                Return "Value"
            End Get
        End Property

        ''' <summary>
        ''' The handler is attached here only if a binding source already exists; the
        ''' EntityBindingSource setter does the wiring when a source is assigned later.
        ''' </summary>
        Public Sub New()
            If Me.DesignMode = False Then
                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
            ' The Integer converts to a pixel Unit, so the list starts 200px wide; Size writes
            ' inline style entries separately from this property.
            Me.Width = 200
        End Sub

        Private Sub SetVisibleControls()

        End Sub

        ''' <summary>Text contained in the textbox.</summary>
        Public Property Value() As String
            Get
                ' ListControl.Text maps to SelectedValue, so this is the selected user's ID as
                ' text, not the shown name.
                Return Me.Text
            End Get
            Set(ByVal Value As String)
                ' Selects the item whose value matches; once items are bound, a value not in the
                ' list makes ListControl throw ArgumentOutOfRangeException.
                Me.Text = Value
            End Set
        End Property

        ''' <summary>Name of the Entity to bind to in ACT!.</summary>
        <System.ComponentModel.Category("ACT!"), System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), System.ComponentModel.Browsable(False)> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        ''' <summary>ACT! individual-subentity descriptor for the bound custom entity.</summary>
        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityBindingSource() As Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As Windows.Forms.BindingSource)
                ' Detaches from the previous source first so it no longer drives RefreshUI.
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    ' Removing before adding keeps a single subscription when the same source is
                    ' assigned again.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        ''' <summary>Optional existing entity manager for bound custom entity.</summary>
        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' A non-null manager triggers RefreshUI at once, so HostFramework, ACTField and
                ' EntityBindingSource must already be set or the list comes up empty or disabled.
                ' Assigning Nothing does not refresh.
                If value IsNot Nothing Then RefreshUI(Nothing)
            End Set
        End Property

        ''' <summary>Optional list of entities (records) currently loaded in ACT!</summary>
        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads through EntityDescriptor, so calling it before a descriptor is assigned
                ' raises NullReferenceException.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList)), System.ComponentModel.CategoryAttribute("ACT!"), System.ComponentModel.DescriptionAttribute("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property


        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("ACT!"), System.ComponentModel.DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property


        <System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Is this control bindable to an ACT! field "), System.ComponentModel.BrowsableAttribute(False)> _
        Public ReadOnly Property ACTBindable() As Boolean
            Get
                ' Fixed at False for this control, whereas the calendar control's flag is settable
                ' and starts True.
                Return False
            End Get
        End Property


        <System.ComponentModel.BrowsableAttribute(False), _
         System.ComponentModel.DefaultValueAttribute(True), _
         System.ComponentModel.Category("ACT!"), _
         System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), _
         System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                ' The Boolean field comes back as 'True' or 'False' by implicit conversion. The
                ' setter parses those strings back and throws InvalidCastException on other text.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' Only records the flag and leaves the base Enabled property untouched; a True
                ' value also resets BackColor to white.
                _isEnabled = value
                If value = False Then
                Else
                    Me.BackColor = System.Drawing.Color.White
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property


        ''' <summary>
        ''' Overrides the base ToolTip with a private field, so the value is not held in ViewState
        ''' and must be set again on each request.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(True)> _
        Public Overrides Property ToolTip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property


        ''' <summary>
        ''' Expects Windows Forms paint arguments. Each overlay is drawn with its bottom-right
        ''' corner at the clip rectangle's bottom-right: a 100x20 clip and a 16x16 image place the
        ''' image at (84, 4). Both overlays depend on Enabled being False.
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotEnabled, (e.ClipRectangle.Width - imgNotEnabled.Width), (e.ClipRectangle.Height - imgNotEnabled.Height))
            End If
            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotVisible, (e.ClipRectangle.Width - imgNotVisible.Width), (e.ClipRectangle.Height - imgNotVisible.Height))
            End If
        End Sub


        ''' <summary>
        ''' Rebuilds the list and selection from the current record. The user list is bound only
        ''' while DataSource is Nothing, so binding happens once per control instance and later
        ''' calls reuse it. The blank-manager exception comes after binding, so users are listed
        ''' even without a manager. Errors outside the inner block, including a missing
        ''' HostFramework, are logged through LogError and the method returns normally.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Me.DataSource Is Nothing Then
                    ' HostFramework.Users.Users supplies the items; DisplayName becomes the shown
                    ' text and ID the item value that Value later returns.
                    Me.DataSource = HostFramework.Users.Users
                    Me.DataTextField = "DisplayName"
                    Me.DataValueField = "ID"
                    Me.DataBind()
                End If
                If EntityManager Is Nothing Then
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
                ' Enabled is reset to True here, and each case below sets its own final state.
                Me.Enabled = True
                ' Errors inside this block are swallowed without logging, such as a current item
                ' that is not a CustomSubEntityGallanex or an unset binding source.
                Try

                    Select Case ACTField
                        Case "Record Creator"
                            Me.Enabled = False
                            Me.ClearSelection()
                            ' Items are cast to User while iterating. The first user whose
                            ' DisplayName equals the record's RecordCreator wins, so with
                            ' duplicate names the earlier one in list order is selected; with no
                            ' match the selection stays cleared.
                            For Each currentUser As User In DirectCast(Me.DataSource, System.Collections.IEnumerable)
                                If currentUser.DisplayName = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).RecordCreator Then
                                    Me.SelectedValue = currentUser.ID.ToString
                                    Exit For
                                End If
                            Next
                        Case "Last Edited By"
                            Me.Enabled = False
                            Me.ClearSelection()
                            For Each currentUser As User In DirectCast(Me.DataSource, System.Collections.IEnumerable)
                                ' Same name match as the case above, against the record's
                                ' LastEditor.
                                If currentUser.DisplayName = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).LastEditor Then
                                    Me.SelectedValue = currentUser.ID.ToString
                                    Exit For
                                End If
                            Next

                        Case "Record Manager"
                            Me.Enabled = True
                            ' Detached during the update and reattached at the end, which also
                            ' keeps one subscription across repeated refreshes. If an error in
                            ' between reaches the inner catch, the handler stays detached until
                            ' the next refresh that completes this case.
                            RemoveHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                            Me.ClearSelection()
                            For Each currentUser As User In DirectCast(Me.DataSource, System.Collections.IEnumerable)
                                ' Matched by ID rather than by display name, unlike the two audit
                                ' cases above.
                                If currentUser.ID = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).RecordManagerID Then
                                    Me.SelectedValue = currentUser.ID.ToString
                                    Exit For
                                End If
                            Next
                            AddHandler Me.SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                        Case Else
                            ' Unrecognised fields, including an empty ACTField, leave the list
                            ' disabled with its current selection untouched.
                            Me.Enabled = False
                    End Select

                Catch
                End Try
            Catch ex As Exception
                LogError.Write(ex, "TextBoxGallanex:RefreshUI")
            End Try
        End Sub

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Forwards the binding source's CurrentItemChanged so each move to another record
            ' reselects the user; RefreshUI does not use the sender.
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Attached by RefreshUI in the Record Manager case; errors raised inside are logged under
        ''' 'set_RecordManager'.
        ''' </summary>
        Private Sub Me_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Try
            Catch ex As Exception
                LogError.Write(ex, "set_RecordManager")
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Date control built on the Janus web calendar combo, carrying the same ACT! binding
    ''' properties as the drop-down but exposing its value through DateValue. It has no refresh
    ''' logic of its own: the binding source and entity manager are only stored.
    ''' </summary>
    <System.Drawing.ToolboxBitmapAttribute(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> Public Class CalendarComboGallanex
        Inherits Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo

#Region "declare variables"

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As Windows.Forms.BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _HostFramework As ActFramework

        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to DateField, matching the DateTime exposed by DateValue.
        ''' </summary>
        Private _ACTFieldType As FieldDataType = FieldDataType.DateField
        ''' <summary>
        ''' Settable here, whereas the drop-down reports a fixed False.
        ''' </summary>
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

#End Region


#Region "render DateTime field from ACT!"

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public ReadOnly Property ACTPropertyName As Object
            Get
                ' Points to DateValue as the property holding the bound date.
                Return "DateValue"
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property DateValue() As DateTime
            Get
                Return Me.Value
            End Get
            Set(ByVal Value As DateTime)
                If IsDate(Value) Then
                    Me.Value = Value
                End If
            End Set
        End Property

#End Region


#Region "Default Properteis for Form display"


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), _
            System.ComponentModel.CategoryAttribute("ACT!"), _
            System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value

                Try
                    ' At run time the setter only stores the name. In design mode, once both an
                    ' entity name and a non-empty ACTField exist, it gets the entity manager from
                    ' HostFramework and looks up the field descriptor by ACTField's alias.
                    ' Comparing ACTField with Nothing treats Nothing as an empty string, so ''
                    ' also skips the lookup, and any exception from it, such as a missing
                    ' HostFramework, is discarded.
                    If Me.DesignMode = True Then
                        If (Not _EntityName Is Nothing) And (Me.ACTField <> Nothing) Then
                            Dim myDescriptor As CustomEntityFieldDescriptor
                            myDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, CustomSubEntity.GetEntityManager(Me.HostFramework, _EntityName))
                            If myDescriptor IsNot Nothing Then
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try


            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityBindingSource() As Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As Windows.Forms.BindingSource)
                ' Only stored; unlike the drop-down, no CurrentItemChanged handler is attached.
                _EntityBindingSource = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Stored without any refresh, in contrast to the drop-down's EntityManager setter.
                _EntityManager = value
                If value IsNot Nothing Then
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException if EntityDescriptor has not been assigned.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True), _
        System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList)), _
        System.ComponentModel.CategoryAttribute("ACT!"), _
        System.ComponentModel.DescriptionAttribute("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.BrowsableAttribute(True), _
        System.ComponentModel.CategoryAttribute("ACT!"), _
        System.ComponentModel.DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Shares the backing field with ACTFieldDescriptor. The setter discards its value,
                ' so assign ACTFieldDescriptor to change what both return.
                Return _ACTFieldDescriptor
            End Get

            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property

        <System.ComponentModel.CategoryAttribute("ACT!"), _
        System.ComponentModel.DescriptionAttribute("Is this control bindable to an ACT! field "), _
        System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False), _
              System.ComponentModel.DefaultValueAttribute(True), _
              System.ComponentModel.CategoryAttribute("ACT!"), _
              System.ComponentModel.TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), _
            System.ComponentModel.DescriptionAttribute("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                ' Same implicit Boolean/String conversion as on the drop-down: 'True' and 'False'
                ' round-trip, other text throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property


        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' Both branches leave BackColor white; only the flag changes, not the base Enabled
                ' property.
                _isEnabled = value
                If value = False Then
                    Me.BackColor = System.Drawing.Color.White
                Else
                    Me.BackColor = System.Drawing.Color.White
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property


        Public Sub New()
            ' Unlike the drop-down, no default width is applied.
            MyBase.New()
        End Sub

#End Region


#Region "Me.size, font, location"

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property Size() As String
            Get
                ' Same conversion as on the drop-down: inline Width '150px' and Height '22px'
                ' return '150, 22'.
                Return Microsoft.VisualBasic.Strings.Replace(Style("Width"), "px", "") & ", " & Microsoft.VisualBasic.Strings.Replace(Style("Height"), "px", "")
            End Get
            Set(ByVal value As String)
                ' '150, 22' sets Height '22px' and Width '150px'. A value without a comma sets
                ' Height from the whole string before the Width line throws.
                Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
                Style("Width") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property Location() As String
            Get
                ' Returns the raw entries with 'px', such as '5px, 40px' after Location = '5, 40'.
                Return Style("Left") & ", " & Style("Top")
            End Get
            Set(ByVal value As String)
                Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
                Style("Left") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property Font() As String
            Get
                ' Returns the stored source text from ViewState, not a reading of the CSS entries.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal value As String)
                Dim fontToUse As System.Drawing.Font
                Dim converter As System.ComponentModel.TypeConverter
                converter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' Parsed in the current UI culture; a failed parse leaves ViewState and the styles
                ' unchanged.
                fontToUse = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
                ViewState("Font") = value
                Style("font-family") = fontToUse.Name
                Style("font-size") = fontToUse.Size.ToString & "pt"
                If fontToUse.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
                If fontToUse.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
                If fontToUse.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
                ' Strikeout replaces any underline value, as on the drop-down.
                If fontToUse.Strikeout Then Style("text-decoration") = "line-through"
            End Set
        End Property

#End Region


    End Class


End Namespace
