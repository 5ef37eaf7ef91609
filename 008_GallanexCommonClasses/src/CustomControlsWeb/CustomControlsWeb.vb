' Provides three ASP.NET server controls for forms bound to Act! custom sub-entities: a drop-down
' of Act users that selects the user matching the current record's creator, last editor or record
' manager, and two Janus calendar combos whose rendered date input is tagged with the bound field
' name. All three keep the same designer settings in private fields and turn string-valued Size
' and Location (and Font, where present) into CSS entries of Style. Only the drop-down reacts to
' data: assigning EntityManager, or CurrentItemChanged on the binding source, runs RefreshUI,
' which binds the user list once and then moves the selection. HostFramework, EntityBindingSource
' and ACTField should therefore be set before EntityManager.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.Framework.MutableEntities.MutableEntity
Imports System.ComponentModel.Design
Imports System.Web.UI.WebControls
Imports System.Globalization
Imports Gallanex.Common.Classes.CustomControls

Namespace CustomControlsWeb

    ''' <summary>
    ''' Web drop-down listing the Act users of HostFramework, with DisplayName as item text and ID
    ''' as item value. Which user is selected, and whether the list can be changed, follows from
    ''' ACTField and the binding source's current record.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(ComboBox))> _
    Public Class ACTUsersDropDown
        Inherits DropDownList

        Dim _value As String = String.Empty
        Dim _EntityName As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        ''' <summary>
        ''' Source of the current record; RefreshUI casts its Current item to
        ''' CustomSubEntityGallanex. The EntityBindingSource setter keeps at most one
        ''' CurrentItemChanged subscription from this control on it.
        ''' </summary>
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _ACTField As String = String.Empty
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        ''' <summary>
        ''' Stored as Boolean but exposed through the String property ACTisRemovable, so values pass
        ''' through VB's string and Boolean conversions in both directions.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Supplies HostFramework.Users.Users, the list RefreshUI binds on its first successful
        ''' run.
        ''' </summary>
        Private _HostFramework As Act.Framework.ActFramework
        Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
        Dim imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        <System.ComponentModel.Browsable(False)> _
        Public Shadows Property Size() As String
            Get
                ' Returns the width first, then the height, without the unit, for example
                ' "200, 30", the same form the setter reads.
                Return Microsoft.VisualBasic.Strings.Replace(MyBase.Style.Item("Width"), "px", "") & ", " & Microsoft.VisualBasic.Strings.Replace(MyBase.Style.Item("Height"), "px", "")
            End Get
            Set(ByVal Value As String)
                ' Expects "width, height" as plain numbers; for example, "200, 30" gives Height
                ' "30px" and Width "200px". Height is written first, so a value without a comma
                ' sets Height to the whole text plus px and then throws
                ' ArgumentOutOfRangeException from Substring(0, -1), leaving Width unchanged.
                ' Neither part has px removed, so pass numbers without a unit.
                MyBase.Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
                MyBase.Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")) & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Shadows Property Location() As String
            Get
                ' Returns the stored CSS values as they are, with px included, for example "10px,
                ' 20px". The setter below accepts that form back because it removes px before
                ' adding it.
                Return MyBase.Style.Item("Left") & ", " & MyBase.Style.Item("Top")
            End Get
            Set(ByVal Value As String)
                ' Parses "left, top". The text after the first comma becomes Top and the text
                ' before it becomes Left. Each part is trimmed, cleared of px and given px again,
                ' so "10, 20" and "10px, 20px" both yield Left "10px" and Top "20px". Without a
                ' comma, Top is set to the whole text before Substring(0, -1) throws.
                MyBase.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                MyBase.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Shadows Property Font() As String
            Get
                ' Returns the exact string last given to the setter. It is kept in ViewState so it
                ' survives postbacks, while the CSS it produced lives in Style.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal Value As String)
                ' Parses the string with the System.Drawing FontConverter under the current UI
                ' culture, so the separator and decimal mark follow that culture. In an English
                ' culture, "Arial, 10pt, style=Bold, Italic" gives font-family Arial, font-size
                ' 10pt, font-weight 700, font-style italic and no text-decoration. A string the
                ' converter rejects throws here, before ViewState or Style change.
                Dim cvt As TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                Dim aFont As System.Drawing.Font
                aFont = cvt.ConvertFromString(Nothing, CultureInfo.CurrentUICulture, Value)
                ViewState("Font") = Value
                MyBase.Style.Item("font-family") = aFont.Name
                ' Size is written with the invariant culture so CSS always gets a dot; for
                ' example, 8.25 becomes "8.25pt" even where the UI culture uses a decimal comma.
                MyBase.Style.Item("font-size") = aFont.Size.ToString(CultureInfo.InvariantCulture) & "pt"
                If aFont.Bold Then MyBase.Style.Item("font-weight") = "700" Else MyBase.Style.Remove("font-weight")
                If aFont.Italic Then MyBase.Style.Item("font-style") = "italic" Else MyBase.Style.Remove("font-style")
                ' Underline and strikeout share the text-decoration key, so a font with both ends
                ' up with "line-through" only.
                If aFont.Underline Then MyBase.Style.Item("text-decoration") = "underline" Else MyBase.Style.Remove("text-decoration")
                If aFont.Strikeout Then MyBase.Style.Item("text-decoration") = "line-through"
                ' The Font object was needed only to read its properties; disposing it releases
                ' its GDI resources.
                aFont.Dispose()
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Names the property that carries the bound value, here Value, which holds the
                ' selected user's ID as text.
                Return "Value"
            End Get
        End Property

        Public Sub New()
            If Not Me.DesignMode Then
                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If

            ' Width on a WebControl is a Unit, so the integer 200 converts to 200 pixels. This
            ' stays the default width until Size or Width is set.
            Width = 200
        End Sub

        Private Sub SetVisibleControls()
        End Sub

        ''' <summary>
        ''' Reads and writes ListControl.Text, which is the selected item's value. After data
        ''' binding this is a user ID as a string, not a display name.
        ''' </summary>
        Public Property Value() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal Value As String)
                MyBase.Text = Value

            End Set
        End Property

        ''' <summary>
        ''' Only stored; RefreshUI works from EntityManager and the binding source, not from this
        ''' name.
        ''' </summary>
        <Category("ACT!"),
               TypeConverter(GetType(ACTTableTypeConverterWithEntity)),
               Browsable(False)>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        <Browsable(True)>
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As System.Windows.Forms.BindingSource)
                ' Detaches from the previous source first, so replacing the source leaves no
                ' handler on the old one.
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = Value
                If Value IsNot Nothing Then
                    ' Removing before adding keeps a single subscription even when the same source
                    ' is assigned twice; RemoveHandler does nothing if the handler was not
                    ' attached.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = Value
                ' Assigning a manager triggers an immediate refresh. A null assignment only clears
                ' the field and leaves the current items and selection as they are.
                If Value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads through EntityDescriptor, so it throws NullReferenceException until a
                ' descriptor is assigned.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                _EntityIcon = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As Act.Framework.ActFramework)
                _HostFramework = Value
                ' Clearing the framework also stops refreshes from the binding source, but the
                ' source itself stays stored; assigning EntityBindingSource again resubscribes.
                ' And evaluates both sides, which has no effect here.
                If Value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(True),
                       Category("ACT!"),
                       Description("Set the ACT! field to bind to"),
                       TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                ' Read by RefreshUI on each run, so a change takes effect on the next refresh, not
                ' at once.
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value

            End Set
        End Property

        <Browsable(True),
                       Category("ACT!"),
                       Description("The users and/or teams which have privileges to this feild"),
                       Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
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
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal Value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = Value
            End Set
        End Property

        <Browsable(False), _
          Category("ACT!"), _
           Description("Is this control bindable to an ACT! field ")> _
        Public ReadOnly Property ACTBindable As Boolean
            Get
                ' Always false for this control, unlike the calendar combos, whose ACTBindable
                ' defaults to true and can be set.
                Return False
            End Get
        End Property

        <TypeConverter(GetType(DesignerTypeConverter)), _
           Category("ACT!"), _
           DefaultValue(True), _
           Description("Can the end-user remove this control from the form."), _
           Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                ' The getter turns the Boolean into "True" or "False", and the setter converts
                ' back, so text VB cannot convert to Boolean throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Only true changes appearance, by setting a white background. False just records
                ' the flag, and neither value touches the control's Enabled state.
                If value = True Then
                    Me.BackColor = Color.White
                End If

            End Set
        End Property

        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property

        <Browsable(True)> _
        Public Overrides Property ToolTip() As String
            Get
                ' Kept in a private field rather than in the base property, so it lives only as
                ' long as this control instance and is not restored on postback.
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

        ''' <summary>
        ''' Binds the users if they are not yet bound, then selects the user that the current record
        ''' names in the field given by ACTField. Failures are logged, not rethrown, so a bad setup
        ''' leaves the list as it was. Called from the EntityManager setter and from EntityChanged;
        ''' sender is not read.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As System.Object)
            Try

                ' Binding happens only while DataSource is empty, so later calls reuse the bound
                ' items and only move the selection. HostFramework must be set by now, or the
                ' access throws and the outer Catch logs it.
                If MyBase.DataSource Is Nothing Then
                    MyBase.DataSource = HostFramework.Users.Users
                    MyBase.DataTextField = "DisplayName"
                    ' With DataValueField "ID", each item value, and therefore SelectedValue and
                    ' Value, is a user ID as text.
                    MyBase.DataValueField = "ID"
                    MyBase.DataBind()
                End If
                ' Without a manager nothing is selected. An empty ACTField ends quietly, while a
                ' set ACTField throws to the outer Catch, which logs it and leaves the list as
                ' bound.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                Else
                    MyBase.Enabled = True
                    ' CType below requires EntityBindingSource.Current to be a
                    ' CustomSubEntityGallanex. Anything else, or no binding source, throws, and
                    ' the Catch below logs it.
                    Try


                        ' ACTField picks which record property selects a user. Creator and last
                        ' editor are compared by display name and shown disabled, so the browser
                        ' does not post them back. The record manager is compared by ID and stays
                        ' editable. Any other field name disables the list without changing its
                        ' selection.
                        Select Case ACTField
                            Case "Record Creator"
                                Me.Enabled = False
                                ' Clearing first means a record whose user is not in the list
                                ' shows no selection, rather than the previous record's user.
                                Me.ClearSelection()
                                ' Stops at the first user whose DisplayName equals the record's
                                ' RecordCreator text, so with duplicate display names the earlier
                                ' user wins. For users listed as User A then User B and a creator
                                ' of "User B", User A is skipped, User B's ID becomes
                                ' SelectedValue, and the loop ends.
                                For Each MyUser As Act.Framework.Users.User In CType(MyBase.DataSource, System.Collections.IEnumerable)
                                    If MyUser.DisplayName = CType(EntityBindingSource.Current, CustomSubEntityGallanex).RecordCreator Then
                                        Me.SelectedValue = MyUser.ID.ToString
                                        Exit For
                                    End If
                                Next
                            Case "Last Edited By"
                                Me.Enabled = False
                                Me.ClearSelection()
                                For Each MyUser As Act.Framework.Users.User In CType(MyBase.DataSource, System.Collections.IEnumerable)
                                    ' Same search against LastEditor. Current is cast again on
                                    ' each pass, so a Current that is not a
                                    ' CustomSubEntityGallanex throws on the first user, and no
                                    ' item stays selected.
                                    If MyUser.DisplayName = CType(EntityBindingSource.Current, CustomSubEntityGallanex).LastEditor Then
                                        Me.SelectedValue = MyUser.ID.ToString
                                        Exit For
                                    End If
                                Next
                            Case "Record Manager"
                                Me.Enabled = True
                                ' The handler is detached while the selection is set and attached
                                ' again afterwards, so repeated refreshes never leave it attached
                                ' more than once.
                                RemoveHandler SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                                Me.ClearSelection()
                                For Each MyUser As Act.Framework.Users.User In CType(MyBase.DataSource, System.Collections.IEnumerable)
                                    ' Matching by ID rather than display name ties the selection
                                    ' to the record's RecordManagerID even if two users share a
                                    ' name.
                                    If MyUser.ID = CType(EntityBindingSource.Current, CustomSubEntityGallanex).RecordManagerID Then
                                        Me.SelectedValue = MyUser.ID.ToString
                                        Exit For
                                    End If
                                Next
                                ' Skipped when the loop throws; the handler then stays detached
                                ' until a later refresh reaches this line.
                                AddHandler SelectedIndexChanged, AddressOf Me_SelectedIndexChanged
                            Case Else
                                Me.Enabled = False
                        End Select

                    Catch exInner As Exception
                        LogError.Write(exInner, "ACTUsersDropDown:RefreshUI")
                    End Try
                End If

            Catch ex As Exception
                ' Catches what happens outside the inner block: a missing HostFramework during
                ' binding and the missing-manager exception thrown above.
                LogError.Write(ex, "TextBoxGallanex:RefreshUI")
            End Try

        End Sub

        ''' <summary>
        ''' Runs on the binding source's CurrentItemChanged, which fires when the current record
        ''' changes or one of its properties does, so the selection follows the record.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub
        Private Sub Me_SelectedIndexChanged(sender As Object, e As EventArgs)
            Try
            Catch ex As Exception
                LogError.Write(ex, "set_RecordManager")

            End Try
        End Sub
    End Class


    ''' <summary>
    ''' Janus web calendar combo for a date field. Unlike the drop-down, it never subscribes to the
    ''' binding source or refreshes itself. Its entity settings are only stored, and ACTField
    ''' reaches its output through Render.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))>
    Public Class CalendarComboGallanex
        Inherits Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _HostFramework As Act.Framework.ActFramework
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(10, Act.Framework.Database.FieldDataType)
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
        Dim imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Renders the base control into a string first, because the attribute has to go inside
        ''' markup the base class writes by itself. The edited string is then written to the real
        ''' writer in one piece.
        ''' </summary>
        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)

            Dim html As String = ""


            Using sw As New System.IO.StringWriter()
                Using htw As New System.Web.UI.HtmlTextWriter(sw)
                    MyBase.Render(htw)
                End Using
                html = sw.ToString()
            End Using

            ' Closes the name attribute early and appends ACTField, letting the original closing
            ' quote end the new attribute. With ID "dtStart" and ACTField "Due Date", input
            ' name="dtStart_value" becomes input name="dtStart_value" ACTField="Due Date". Every
            ' occurrence is replaced, and the field name is inserted without HTML encoding.
            html = html.Replace("input name=""" & Me.ID & "_value", "input name=""" & Me.ID & "_value"" ACTField=""" & ACTField)

            writer.Write(html)
        End Sub

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' The bound value is read and written through DateValue.
                Return "DateValue"
            End Get
        End Property

        <Browsable(False)> _
        Public Shadows Property DateValue() As DateTime
            Get
                ' Reads the base combo's Value; the setter writes through MyBase.Value.
                Return Me.Value
            End Get
            Set(ByVal Value As DateTime)
                If IsDate(Value) Then
                    MyBase.Value = Value
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As Act.Framework.ActFramework)
                _HostFramework = Value
            End Set
        End Property

        <Category("ACT!"), _
         Browsable(True), _
         TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
                Try
                    ' Runs only in the designer. At run time, setting EntityName just stores the
                    ' name, and any lookup error is discarded by the empty Catch.
                    If Me.DesignMode = True Then
                        ' For a String, comparing with Nothing treats Nothing and "" alike, so the
                        ' lookup needs a non-empty ACTField that is already set when EntityName is
                        ' assigned.
                        If _EntityName IsNot Nothing And ACTField <> Nothing Then

                            Dim cef As CustomEntityFieldDescriptor
                            cef = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, CustomSubEntity.GetEntityManager(HostFramework, _EntityName))
                            If cef IsNot Nothing Then
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As System.Windows.Forms.BindingSource)
                _EntityBindingSource = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = Value
                If Not Value Is Nothing Then

                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException while EntityDescriptor is unset.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                _EntityIcon = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value
            End Set
        End Property

        <Browsable(True), _
         Category("ACT!"), _
         Description("Set the ACT! field to bind to"), _
         TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Browsable(True), _
               Category("ACT!"), _
               Description("The users and/or teams which have privileges to this feild"), _
               Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property
        ''' <summary>
        ''' Reads the same value as ACTFieldDescriptor. Values assigned through this name are
        ''' discarded, so assign ACTFieldDescriptor instead.
        ''' </summary>
        <Browsable(False)>
        Public Overloads Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property
        <Browsable(False), _
          Category("ACT!"), _
           Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property
        <TypeConverter(GetType(DesignerTypeConverter)), _
           Category("ACT!"), _
           DefaultValue(True), _
           Description("Can the end-user remove this control from the form."), _
           Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                ' Same conversion as in the drop-down: only text VB converts to Boolean, such as
                ' "True" or "False", can be assigned.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Both branches set white, so the background does not show the flag; only
                ' _isEnabled records it.
                If value = False Then
                    Me.BackColor = Color.White
                Else
                    Me.BackColor = Color.White

                End If
            End Set
        End Property
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property Size() As String
            Get
                ' For example, Width "150px" and Height "22px" read as "150, 22", the form the
                ' setter takes.
                Return Microsoft.VisualBasic.Strings.Replace(MyBase.Style.Item("Width"), "px", "") & ", " & Microsoft.VisualBasic.Strings.Replace(MyBase.Style.Item("Height"), "px", "")
            End Get
            Set(ByVal Value As String)
                ' Same parsing as the drop-down's Size: a comma is required, and values should be
                ' plain numbers because px is appended without being removed first.
                MyBase.Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim & "px"
                MyBase.Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")) & "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property Location() As String
            Get
                ' As in the drop-down, the value read keeps px and can be assigned back unchanged.
                Return MyBase.Style.Item("Left") & ", " & MyBase.Style.Item("Top")
            End Get
            Set(ByVal Value As String)
                MyBase.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                MyBase.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property Font() As String
            Get
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal Value As String)
                Dim cvt As TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                Dim aFont As System.Drawing.Font
                ' Same parsing as the drop-down. The culture-dependent string is kept verbatim in
                ' ViewState, so reading Font back under another UI culture returns the original
                ' text, not a reformatted one.
                aFont = cvt.ConvertFromString(Nothing, CultureInfo.CurrentUICulture, Value)
                ViewState("Font") = Value
                MyBase.Style.Item("font-family") = aFont.Name
                MyBase.Style.Item("font-size") = aFont.Size.ToString(CultureInfo.InvariantCulture) & "pt"
                If aFont.Bold Then MyBase.Style.Item("font-weight") = "700" Else MyBase.Style.Remove("font-weight")
                If aFont.Italic Then MyBase.Style.Item("font-style") = "italic" Else MyBase.Style.Remove("font-style")
                If aFont.Underline Then MyBase.Style.Item("text-decoration") = "underline" Else MyBase.Style.Remove("text-decoration")
                If aFont.Strikeout Then MyBase.Style.Item("text-decoration") = "line-through"
                aFont.Dispose()
            End Set
        End Property
    End Class


    ''' <summary>
    ''' A time picker built on the same calendar combo. It uses the same ACTField tagging and bound
    ''' DateValue as CalendarComboGallanex.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(ComboBox))> _
    Public Class TimePicker
        Inherits Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo


        ''' <summary>
        ''' The fields and most members mirror CalendarComboGallanex. This control has no Font
        ''' property, and its Size getter keeps px.
        ''' </summary>
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _HostFramework As Act.Framework.ActFramework
        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(10, Act.Framework.Database.FieldDataType)
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
        Dim imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        Public Sub New()
        End Sub
        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)

            Dim html As String = ""


            ' The buffered markup is read while the StringWriter is still in scope, and only then
            ' written to the page writer.
            Using sw As New System.IO.StringWriter()
                Using htw As New System.Web.UI.HtmlTextWriter(sw)
                    MyBase.Render(htw)
                End Using
                html = sw.ToString()
            End Using

            ' Same rewrite as CalendarComboGallanex: `input name="<ID>_value"` gains `
            ' ACTField="<field>"`, and the markup is unchanged when nothing matches.
            html = html.Replace("input name=""" & Me.ID & "_value", "input name=""" & Me.ID & "_value"" ACTField=""" & ACTField)

            writer.Write(html)
        End Sub
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' The bound value is carried by DateValue, as in CalendarComboGallanex.
                Return "DateValue"
            End Get
        End Property

        <Browsable(False)> _
        Public Shadows Property DateValue() As DateTime
            Get
                ' Reads the base combo's Value; the setter writes through MyBase.Value.
                Return Me.Value
            End Get
            Set(ByVal Value As DateTime)
                If IsDate(Value) Then
                    MyBase.Value = Value
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As Act.Framework.ActFramework)
                _HostFramework = Value
            End Set
        End Property

        <Category("ACT!"),
         TypeConverter(GetType(ACTTableTypeConverterWithEntity)), _
         Browsable(True)> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
                Try
                    If Me.DesignMode = True Then
                        ' Same rule as CalendarComboGallanex: ACTField must be non-empty and set
                        ' before EntityName, and lookup errors are swallowed.
                        If _EntityName IsNot Nothing And ACTField <> Nothing Then

                            Dim cef As CustomEntityFieldDescriptor
                            cef = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, CustomSubEntity.GetEntityManager(HostFramework, _EntityName))
                            If cef IsNot Nothing Then
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As System.Windows.Forms.BindingSource)
                _EntityBindingSource = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = Value
                If Not Value Is Nothing Then

                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                _EntityIcon = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value
            End Set
        End Property

        <Browsable(True), _
         Category("ACT!"), _
         Description("Set the ACT! field to bind to"), _
         TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Browsable(True), _
               Category("ACT!"), _
               Description("The users and/or teams which have privileges to this feild"), _
               Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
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
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal Value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = Value
            End Set
        End Property
        ''' <summary>
        ''' Reads the same value as ACTFieldDescriptor; assignments through this name are discarded.
        ''' </summary>
        <Browsable(False)> _
        Public Overloads Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property
        <Browsable(False), _
          Category("ACT!"), _
           Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property
        <Browsable(False), _
           Category("ACT!"), _
           DefaultValue(True), _
           Description("Can the end-user remove this control from the form."), TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                ' Getter and setter convert between the Boolean field and text, so only text VB
                ' converts to Boolean can be assigned.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Both branches set white, so only _isEnabled reflects the flag.
                If value = False Then
                    Me.BackColor = Color.White
                Else
                    Me.BackColor = Color.White

                End If
            End Set
        End Property
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property Size() As String
            Get
                ' Unlike the other two controls, the value read keeps px, for example "120px,
                ' 24px". The setter below removes px, so that text can be assigned back unchanged.
                Return MyBase.Style.Item("Width") & ", " & MyBase.Style.Item("Height")
            End Get
            Set(ByVal Value As String)
                ' Same "width, height" format as the other controls, with or without px. A comma
                ' is required.
                MyBase.Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                MyBase.Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property Location() As String
            Get
                Return MyBase.Style.Item("Left") & ", " & MyBase.Style.Item("Top")
            End Get
            Set(ByVal Value As String)
                ' Same "left, top" format as the other controls, with or without px. A comma is
                ' required.
                MyBase.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                MyBase.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property

        Private Sub InitializeComponent()

        End Sub
    End Class

End Namespace
