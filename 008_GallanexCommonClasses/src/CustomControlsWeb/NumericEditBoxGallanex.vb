' A numeric web edit box that holds field-binding settings for a custom sub-entity and turns
' designer strings for size, position and font into inline style entries. All binding runs through
' RefreshUI. Assigning EntityManager calls it directly. Assigning EntityBindingSource subscribes
' EntityChanged to CurrentItemChanged, so each current-item change calls it again. RefreshUI
' resolves the ACTField alias into ACTFieldDescriptor and returns at once on every later call
' while that descriptor is set. ACTField must therefore hold its alias before EntityManager is
' assigned or the first item change arrives. Clearing HostFramework detaches the item-change
' handler.
Imports Janus.Web.GridEX.EditControls
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework
Imports System.Drawing
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Linq
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Act.Framework.Utilities

Namespace CustomControlsWeb


    ''' <summary>
    ''' The toolbox picture comes from a desktop numeric edit box type, while the class derives from
    ''' the web edit control and binds through the inherited Value property.
    ''' </summary>
    <ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))> _
        Public Class NumericEditBoxGallanex
        Inherits NumericEditBox




        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As ActFramework
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Cache filled by RefreshUI; while it is non-null RefreshUI does no lookup, so later
        ''' changes to ACTField or EntityManager are not re-resolved.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As FieldDataType = FieldDataType.Integer
        Private _ACTBindable As Boolean = True
        ''' <summary>
        ''' Held as a Boolean but exposed by ACTisRemovable as a String.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty 'This is the list of teams and users who can have access to the field and update it

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        ''' <summary>
        ''' Tracked apart from the inherited Enabled, which RefreshUI sets directly when a field
        ''' cannot be resolved.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True

        Private _tooltip As String = String.Empty

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Produces "Width, Height" from the stored entries, e.g. "120px, 20px", a form the
                ' setter reads back to the same values.
                Return Me.Style("Width") & ", " & Me.Style("Height")
            End Get
            Set(ByVal Value As String)
                ' Width is the text before the first comma and height is the trimmed text after
                ' it. "120, 20" or "120px, 20px" gives Width 120px and Height 20px. A value with no
                ' comma makes Substring throw.
                Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Width text is not trimmed, so a leading space stays in the entry; stripping and
                ' then re-adding "px" keeps "120px" from becoming "120pxpx".
                Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Same comma-separated form as Size, with Left first and Top second.
                Return Me.Style("Left") & ", " & Me.Style("Top")
            End Get
            Set(ByVal Value As String)
                ' Top comes from the text after the first comma and Left from the text before it,
                ' so "10, 30" sets Left 10px and Top 30px. Without a comma, Top is written from
                ' the whole text and the Left step then throws.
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
                Dim objTypeConverter As TypeConverter


                objTypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' The string is parsed with the current UI culture, so a decimal size must use
                ' that culture's separator; unparseable text throws here, before _Font or any
                ' style entry changes.
                objFont = objTypeConverter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, Value)
                _Font = Value

                Me.Style("font-family") = objFont.Name
                ' Invariant formatting with a pt unit turns 8.25 into "8.25pt" even where the
                ' culture writes a comma decimal.
                Me.Style("font-size") = objFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' Entries the font lacks are removed, so a later font that is not bold or italic
                ' drops the weight or style set earlier.
                If (objFont.Bold) Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
                If (objFont.Italic) Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
                If (objFont.Underline) Then Me.Style("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
                ' Underline and strikeout write the same text-decoration entry, so a font with
                ' both gets both values.
                If (objFont.Strikeout) Then Me.Style("text-decoration") = If(objFont.Underline, "underline line-through", "line-through")
                ' The Font object serves only to read these attributes and is released once the
                ' style entries are written.
                objFont.Dispose()
            End Set
        End Property

        ''' <summary>
        ''' Returns the property name of the user control that I am binding to
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' The returned name is the inherited Value property itself, so binding goes
                ' straight to it with no conversion step in this class.
                Return "Value"

            End Get
        End Property

        ''' <summary>
        ''' Called by RefreshUI right after a descriptor is resolved and the attributes call has
        ''' run; its body is empty, so that call is the only step with an effect there.
        ''' </summary>
        Private Sub SetVisibleControls()

        End Sub

#Region " Advanced Properties  "
        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get

            Set(ByVal value As ActFramework)
                ' Only a Nothing value changes binding here: it detaches EntityChanged from the
                ' current binding source, so item changes stop refreshing. Assigning a framework
                ' again does not reattach it; only setting EntityBindingSource does.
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
          Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get

            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Assigning a manager runs RefreshUI at once with a Nothing sender, so ACTField
                ' must already hold the alias to be resolved.
                If Not value Is Nothing Then RefreshUI(Nothing)

            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get

            Set(ByVal value As BindingSource)
                ' Detaching from the old source first keeps a replaced source from still calling
                ' EntityChanged.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding leaves a single subscription even when the same
                    ' source is assigned twice, so one item change causes one refresh.
                    RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not EntityBindingSource Is Nothing Then RemoveHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get

            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads straight through EntityDescriptor, so using it before that property is set
                ' throws NullReferenceException.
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
                ' Only the alias text is stored; RefreshUI resolves it, and once
                ' ACTFieldDescriptor is set a new alias has no effect until that descriptor is
                ' cleared.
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
       Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                ' Assigning Nothing clears the cache so the next RefreshUI looks the alias up
                ' again; assigning a descriptor makes RefreshUI skip its lookup entirely.
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
            Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        <Category("ACT!")> _
        <[Description]("Is this control bindable to an ACT! field ")> _
        <Browsable(False)> _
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
                ' The Boolean is returned as the text "True" or "False".
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                ' VB conversion accepts "True" or "False" in any case and numeric text, zero being
                ' False; any other text throws InvalidCastException and the stored flag stays as
                ' it was.
                _ACTisRemovable = CType(value, Boolean)
            End Set
        End Property


        <Browsable(False)> _
               Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Reads the same cached descriptor as ACTFieldDescriptor; its setter stores
                ' nothing.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property

        <Browsable(False)> _
               Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' The flag is always stored. True also resets BackColor to white, while False
                ' leaves BackColor and the inherited Enabled as they were.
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
                ' Only the flag changes; the inherited Visible is not touched.
                _isVisible = value
            End Set
        End Property

#End Region

#Region " tool tip help"
        <Browsable(True), _
        Category("ACT!")> _
        Public Overrides Property ToolTip() As String
            Get
                ' The text is kept in a private field, and the base ToolTip property is never
                ' called.
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' The sender argument is not read, so direct calls and item-change calls behave the same.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' A resolved descriptor ends the work here, so after the first success every
                ' refresh does nothing.
                If Not ACTFieldDescriptor Is Nothing Then Exit Sub
                If EntityManager Is Nothing Then
                    ' Without a manager, an empty ACTField exits quietly. A named field raises an
                    ' exception that the Catch below logs, so no caller ever sees it.
                    If ACTField = String.Empty Then Exit Sub
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                Else
                    ' The lookup result is stored even when it is Nothing, so a failed lookup is
                    ' retried on the next refresh.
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
                ' Any failure, including one from the lookup or the attributes call, ends here and
                ' is logged with the alias. The control stays in whatever state it had reached.
                LogError.Write(ex, "RefreshUI: " & "ACTFIELD:" & ACTField)
            End Try

        End Sub

        ''' <summary>
        ''' Every current-item change lands here. Because the descriptor is cached after the first
        ''' success, only changes before a successful lookup do real work.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            'Entity Manager will only be set on the first row of a table.

            RefreshUI(sender)

        End Sub

    End Class

End Namespace
