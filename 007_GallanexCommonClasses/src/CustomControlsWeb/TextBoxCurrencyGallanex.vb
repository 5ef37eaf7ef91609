' A web numeric edit box tied to one field of a custom sub-entity in the Act.Framework.
' Designer-style strings for size, location and font go in, and the control turns them into inline
' CSS style entries. Assigning EntityManager runs RefreshUI, and so does each CurrentItemChanged
' event of the attached BindingSource. RefreshUI resolves ACTField to a field descriptor through
' CustomSubEntity.GetFieldDescriptorByAlias and passes it to CustomControls.SetAttributes.bi. If
' no descriptor is found, it disables and hides the control unless the field name begins with an
' activity prefix. ACTField and HostFramework must be set before EntityManager, and the lookup
' repeats only until it succeeds.
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Namespace CustomControlsWeb


    <System.Drawing.ToolboxBitmap(GetType(TextBox))> _
    Public Class TextBoxCurrencyGallanex
        Inherits Janus.Web.GridEX.EditControls.NumericEditBox
        ''' <summary>
        ''' Entity table name chosen in the designer. It is only stored here; RefreshUI resolves
        ''' fields through EntityManager and never reads this name.
        ''' </summary>
        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' Backs EntityDisplayName, which throws a NullReferenceException if it is read while this
        ''' is unset.
        ''' </summary>
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        ''' <summary>
        ''' Current binding source. The EntityBindingSource setter wires its CurrentItemChanged
        ''' event to EntityChanged.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' Manager that RefreshUI uses to look up ACTField. Assigning it through the property runs
        ''' the first lookup.
        ''' </summary>
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        ''' <summary>
        ''' Passed unchanged to SetAttributes.bi once RefreshUI finds the field descriptor.
        ''' </summary>
        Private _HostFramework As Act.Framework.ActFramework

        ' interface defined properties
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Cached result of the alias lookup. Once it is non-null, RefreshUI returns at once, so
        ''' later entity changes do not look the field up again.
        ''' </summary>
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        ''' <summary>
        ''' The default field type is given as a raw enum value. ACTFieldType can replace it.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(8, Act.Framework.Database.FieldDataType)
        Private _ACTBindable As Boolean = True
        ''' <summary>
        ''' Kept as a Boolean but exposed through the string-typed ACTisRemovable property.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Last font string that converted successfully. The Font getter returns it exactly as
        ''' given, not rebuilt from the style.
        ''' </summary>
        Private _Font As String

        ' other needs
        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing

        <System.ComponentModel.Browsable(False)> _
        Public Property Size() As String
            Get
                ' Joins the stored CSS values in the order the setter parses them, e.g. "120px,
                ' 24px". A missing entry contributes an empty part.
                Return [Style].Item("Width") & ", " & [Style].Item("Height")
            End Get
            Set(ByVal MyValue As String)
                ' Height is written first, from the text after the first comma, trimmed so spaces
                ' around the comma do not reach the style.
                [Style].Item("Height") = MyValue.Substring(MyValue.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Input is "Width, Height". Example: "120, 24" or "120px, 24px" gives Width "120px"
                ' and Height "24px". A value with no comma throws on this line, after Height has
                ' already been set to the whole string plus "px".
                [Style].Item("Width") = MyValue.Substring(0, MyValue.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Location() As String
            Get
                ' Reads back as "Left, Top", the same order the setter expects.
                Return [Style].Item("Left") & ", " & [Style].Item("Top")
            End Get
            Set(ByVal MyValue As String)
                ' Top is taken from the trimmed text after the first comma and always gets a "px"
                ' suffix, with or without one in the input.
                [Style].Item("Top") = MyValue.Substring(MyValue.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Input is "Left, Top". Example: "10, 35" or "10px, 35px" gives Left "10px" and Top
                ' "35px". A value with no comma throws on this line, after Top has already been set
                ' to the whole string plus "px".
                [Style].Item("Left") = MyValue.Substring(0, MyValue.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Font() As String
            Get
                Return _Font
            End Get
            Set(ByVal MyValue As String)
                ' The converter parses with the current UI culture, so the number format of the
                ' size in the string must match that culture.
                Dim myFont As System.Drawing.Font
                Dim MyFontTypeConverter As System.ComponentModel.TypeConverter = _
                    System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))

                myFont = DirectCast( _
                    MyFontTypeConverter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, MyValue),  _
                    System.Drawing.Font _
                    )
                ' Runs only after conversion succeeds. An unparsable string throws before this
                ' point and leaves both the stored font and the style unchanged.
                _Font = MyValue
                [Style].Item("font-family") = myFont.Name
                ' Example: a 9.75 point font gives font-size "9.75pt" in every culture.
                [Style].Item("font-size") = myFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"

                ' Style flags the font lacks are removed. Underline and strikeout both write
                ' text-decoration, so with both set, both values are kept.
                If myFont.Bold Then [Style].Item("font-weight") = "700" Else [Style].Remove("font-weight")
                If myFont.Italic Then [Style].Item("font-style") = "italic" Else [Style].Remove("font-style")
                If myFont.Underline Then [Style].Item("text-decoration") = "underline" Else [Style].Remove("text-decoration")
                If myFont.Strikeout Then [Style].Item("text-decoration") = If(myFont.Underline, "underline line-through", "line-through")
                ' The Font object serves only to read the parsed values. It is disposed once they
                ' have been copied into the style.
                myFont.Dispose()

            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' Constant name of the property through which this control exposes its bound
                ' content. TextBoxGallanex returns "Text" instead.
                Return "Value"
            End Get
        End Property

        Public Sub New()
            MyBase.New()
            ' Every new instance starts with this format mask, given as a raw enum value.
            FormatMask = CType(1, Janus.Web.GridEX.NumericEditFormatMask)
        End Sub

        Private Sub SetVisibleControls()

        End Sub

        ''' <summary>
        ''' Only stored. RefreshUI passes it to SetAttributes.bi, so it needs a value before
        ''' EntityManager is assigned.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal _Framework As Act.Framework.ActFramework)
                _HostFramework = _Framework
            End Set
        End Property

        ''' <summary>
        ''' Entity table which actvity will be attached to
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("ACT!")> _
         <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTTableTypeConverterWithEntity))> _
               Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                ' Changing the name does not run RefreshUI and does not clear an already cached
                ' field descriptor.
                _EntityName = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property


        ''' <summary>
        ''' The instance of the entity manager
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                ' Assigning a manager runs the lookup at once with the current ACTField and
                ' HostFramework. Assigning Nothing just stores it, with no refresh.
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Unsubscribes from the old source before replacing it, so a discarded source no
                ' longer triggers RefreshUI here.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value

                If Not value Is Nothing Then
                    ' Removing before adding keeps a single subscription when the same source is
                    ' assigned again.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property


        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
       Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws a NullReferenceException when EntityDescriptor has not been set.
                Return EntityDescriptor.DisplayName

            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        <System.ComponentModel.Category("ACT!"), _
        System.ComponentModel.Description("Set the ACT! field to bind to"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))> _
       Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <System.ComponentModel.Category("ACT!"), _
         System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
         System.ComponentModel.Browsable(True), _
         System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
      Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False), _
         System.ComponentModel.Category("ACT!"), _
          System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <System.ComponentModel.TypeConverter(GetType(CustomControls.DesignerTypeConverter)), _
        System.ComponentModel.Description("Can the end-user remove this control from the form."), _
        System.ComponentModel.Browsable(False), _
        System.ComponentModel.DefaultValueAttribute(True), _
        System.ComponentModel.Category("ACT!")> _
        Public Property ACTisRemovable() As String
            Get
                ' The Boolean is implicitly returned as the string "True" or "False".
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                ' CBool accepts "True" or "False" in any letter case, and numeric text, where
                ' nonzero means True. Any other text throws an InvalidCastException and leaves the
                ' flag unchanged.
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Reads mirror ACTFieldDescriptor. The setter body is empty, so assignments
                ' through this property are discarded.
                Return Me.ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

            End Set
        End Property

        Private _isEnabled As Boolean = True

        <System.ComponentModel.Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' Only the flag changes, plus a white background when the value is True. Setting
                ' False leaves BackColor and Enabled as they were.
                Me._isEnabled = value
                If value Then
                    Me.BackColor = Drawing.Color.White
                End If
            End Set
        End Property

        Private _isVisible As Boolean = True

        <System.ComponentModel.Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Only stores the flag; the control's Visible property is not touched.
                Me._isVisible = value

            End Set
        End Property

        Private _tooltip As String = String.Empty
        <System.ComponentModel.Browsable(True), _
      System.ComponentModel.Category("ACT!")> _
        Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
            End Set
        End Property

        ''' <summary>
        ''' Each image is placed so its bottom-right corner sits at the clip rectangle's width and
        ''' height, measured from the origin. For example, a 200×30 clip and a 16×16 image put it at
        ''' (184, 14).
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Not Me.Enabled Then
                e.Graphics.DrawImage(Me.imgNotEnabled, e.ClipRectangle.Width - Me.imgNotEnabled.Width, e.ClipRectangle.Height - Me.imgNotEnabled.Height)
            End If
            If Not Me.Enabled Then
                e.Graphics.DrawImage(Me.imgNotVisible, e.ClipRectangle.Width - Me.imgNotVisible.Width, e.ClipRectangle.Height - Me.imgNotVisible.Height)
            End If
        End Sub

        ''' <summary>
        ''' Resolves ACTField to a descriptor and applies it, or disables and hides the control when
        ''' the field is unknown. Every outcome stays inside the method, since errors are only
        ''' logged.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' Once a descriptor is cached, the method does nothing more. Clearing
                ' ACTFieldDescriptor is the only way to make it look the field up again.
                If Not ACTFieldDescriptor Is Nothing Then
                    Return
                End If
                ' A missing manager is not reported to the caller. It goes through the catch below
                ' to LogError.
                If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                ' CER_29640 Setting SubEntity to Entity now differentiates between fields in source entity and sub entity
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                ' The descriptor is stored before SetAttributes.bi runs, so a failure inside that
                ' call still leaves it cached and skips later lookups.
                If Not ACTFieldDescriptor Is Nothing Then
                    CustomControls.SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
                    SetVisibleControls()
                Else
                    ' Both prefix tests are evaluated. An unresolved "ACTIVITY REGARDING" leaves
                    ' the control as it was, while an unresolved "NOTES" disables and hides it;
                    ' the comparison is case-sensitive, so "activity x" is hidden.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' Every failure, including one from SetAttributes.bi, ends here with ACTField
                ' appended to the message. Setters and event handlers that call RefreshUI
                ' therefore never see an exception.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Handler for CurrentItemChanged. It passes sender on, though RefreshUI does not use it.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            RefreshUI(sender)

        End Sub

    End Class
End Namespace
