' An ASP.NET TextBox tied to one field of a custom sub-entity in the Act.Framework, with a typed
' numeric view of its text. Value parses Text according to ValueType and returns Nothing for empty
' or unparsable input. Assigning a value writes its culture-formatted string back into Text. Size,
' location and font strings are converted into inline CSS style entries, and the font string is
' kept in ViewState. Assigning EntityManager, and each CurrentItemChanged of the attached
' BindingSource, runs RefreshUI. RefreshUI resolves ACTField once, applies it through
' CustomControls.SetAttributes.bi, and otherwise may disable and hide the control.
Imports Act.Framework
Imports Act.Framework.Database

Imports Act.Framework.CustomEntities
Imports System.Web.UI.WebControls
Imports System.Web.UI.Design.WebControls
Imports Gallanex.Common.Utilities
Namespace CustomControlsWeb


    <System.Drawing.ToolboxBitmap(GetType(Web.UI.WebControls.TextBox))> _
    Public Class TextBoxGallanex
        Inherits System.Web.UI.WebControls.TextBox
        ''' <summary>
        ''' Decimal is the default, so Value parses Text as Decimal unless ValueType is changed.
        ''' </summary>
        Private _ValueType As ValueTypes = ValueTypes._Decimal
        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' Only stored and returned by EntityID; nothing here reads it.
        ''' </summary>
        Private _EntityID As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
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
        ''' Passed unchanged to SetAttributes.bi after a successful lookup.
        ''' </summary>
        Private _HostFramework As Act.Framework.ActFramework

        ' interface defined properties
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Cached lookup result. While it is non-null, RefreshUI returns immediately.
        ''' </summary>
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        ''' <summary>
        ''' The default field type is given as a raw enum value. ACTFieldType can replace it.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        ' other needs
        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True

        <System.ComponentModel.Browsable(False)> _
        Public Property Size() As String
            Get
                ' Joins the stored CSS values in the setter's order, e.g. "120px, 24px". A missing
                ' entry contributes an empty part.
                Return [Style].Item("Width") & ", " & [Style].Item("Height")
            End Get
            Set(ByVal MyValue As String)
                ' Height is written first, from the trimmed text after the first comma, with any
                ' "px" removed and added back once.
                [Style].Item("Height") = MyValue.Substring(MyValue.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Input is "Width, Height". Example: "120, 24" or "120px, 24px" gives Width "120px"
                ' and Height "24px". Without a comma this line throws, after Height has already
                ' been set.
                [Style].Item("Width") = MyValue.Substring(0, MyValue.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Location() As String
            Get
                ' Reads back as "Left, Top", matching the order the setter parses.
                Return [Style].Item("Left") & ", " & [Style].Item("Top")
            End Get
            Set(ByVal MyValue As String)
                ' Top comes from the trimmed text after the first comma and always ends in "px".
                [Style].Item("Top") = MyValue.Substring(MyValue.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Input is "Left, Top". Example: "10, 35" or "10px, 35px" gives Left "10px" and Top
                ' "35px". Without a comma this line throws, after Top has already been set.
                [Style].Item("Left") = MyValue.Substring(0, MyValue.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Font() As String
            Get
                ' The font string lives in ViewState, so it survives postbacks along with the page
                ' state, and the getter returns it exactly as set.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal MyValue As String)
                Dim myFont As System.Drawing.Font
                Dim MyFontTypeConverter As System.ComponentModel.TypeConverter = _
                    System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))

                ' Parsing uses the current UI culture, so the number format of the size in the
                ' string must match that culture.
                myFont = DirectCast( _
                    MyFontTypeConverter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, MyValue),  _
                    System.Drawing.Font _
                    )
                ' Saved only after conversion succeeds. An unparsable string throws first, leaving
                ' ViewState and the style unchanged.
                ViewState("Font") = MyValue
                [Style].Item("font-family") = myFont.Name
                ' Writing the size with the invariant culture keeps the CSS value valid, e.g. 9.75
                ' points becomes "9.75pt" under any culture.
                [Style].Item("font-size") = myFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"

                ' Flags the font lacks are removed. With both underline and strikeout set, both
                ' values are kept.
                If myFont.Bold Then [Style].Item("font-weight") = "700" Else [Style].Remove("font-weight")
                If myFont.Italic Then [Style].Item("font-style") = "italic" Else [Style].Remove("font-style")
                If myFont.Underline Then [Style].Item("text-decoration") = "underline" Else [Style].Remove("text-decoration")
                If myFont.Strikeout Then [Style].Item("text-decoration") = If(myFont.Underline, "underline line-through", "line-through")
                ' The parsed Font is needed only to read its values, so it is disposed before the
                ' setter ends.
                myFont.Dispose()

            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' Constant name of the property that carries this control's bound content.
                ' TextBoxCurrencyGallanex returns "Value" instead.
                Return "Text"
            End Get
        End Property

        Public Property Value() As Object
            Get
                ' Empty Text yields Nothing before any conversion. Whitespace-only text still
                ' reaches the converters, fails there, and also yields Nothing.
                Select Case Text
                    Case String.Empty
                        Return Nothing
                End Select
                ' Converters parse with the current culture. Format and overflow errors are
                ' swallowed, e.g. ValueType _Byte with "300", or _Int32 with "12.5", both return
                ' Nothing.
                Try
                    Select Case Me.ValueType
                        Case ValueTypes._Byte
                            Return Convert.ToByte(Text)
                        Case ValueTypes._Decimal
                            Return Convert.ToDecimal(Text)
                        Case ValueTypes._Double
                            Return Convert.ToDouble(Text)
                        Case ValueTypes._Int16
                            Return Convert.ToInt16(Text)
                        Case ValueTypes._Int32
                            Return Convert.ToInt32(Text)
                        Case ValueTypes._Int64
                            Return Convert.ToInt64(Text)
                        Case ValueTypes._SByte
                            Return Convert.ToSByte(Text)
                        Case ValueTypes._Single
                            Return Convert.ToSingle(Text)
                        Case ValueTypes._UInt16
                            Return Convert.ToUInt16(Text)
                        Case ValueTypes._UInt32
                            Return Convert.ToUInt32(Text)
                        Case ValueTypes._UInt64
                            Return Convert.ToUInt64(Text)
                        ' Covers values outside 1–11, such as an enum variable left at 0, and
                        ' returns Nothing.
                        Case Else
                            Return Nothing
                    End Select
                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
            Set(ByVal value As Object)
                ' Nothing is ignored, so assigning Nothing leaves the existing Text in place
                ' rather than clearing it.
                If Not value Is Nothing Then

                    ' ToString uses the current culture, e.g. 12.5D becomes "12,5" under a
                    ' comma-decimal culture. The getter parses it back with that same culture.
                    Text = value.ToString

                End If
            End Set
        End Property

        ''' <summary>
        ''' Numbering starts at 1, so an uninitialised ValueTypes value of 0 matches no member, and
        ''' Value returns Nothing through Case Else.
        ''' </summary>
        Public Enum ValueTypes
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

        Public Property ValueType() As ValueTypes
            Get
                Return _ValueType
            End Get
            Set(ByVal value As ValueTypes)
                ' Changing the type does not touch Text; the next read of Value simply parses the
                ' same text differently.
                _ValueType = value
            End Set
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Called by RefreshUI right after SetAttributes.bi on a successful lookup; it does nothing
        ''' here.
        ''' </summary>
        Private Sub SetVisibleControls()

        End Sub

        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal _Framework As Act.Framework.ActFramework)
                ' Only stored. RefreshUI passes it on, so it needs a value before EntityManager is
                ' assigned.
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
                ' Changing the name does not run RefreshUI and does not clear a cached descriptor.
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

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityID() As String
            Get
                Return _EntityID
            End Get
            Set(ByVal value As String)
                ' Plain storage with no validation; an empty string is the default.
                _EntityID = value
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

                ' A non-null manager triggers the lookup at once with the current ACTField and
                ' HostFramework. Assigning Nothing only stores it.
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
                ' Detaches the old source first, so a replaced source stops triggering RefreshUI
                ' on this control.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value

                If Not value Is Nothing Then
                    ' Removing before adding keeps exactly one subscription when the same source
                    ' is assigned twice.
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
                ' Changing the field after a descriptor is cached has no effect on RefreshUI until
                ' ACTFieldDescriptor is cleared.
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
                ' The Boolean comes back implicitly as the string "True" or "False".
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                ' CBool takes "True" or "False" in any case, or numeric text where nonzero means
                ' True. Other text throws an InvalidCastException, leaving the flag unchanged.
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                ' Reads mirror ACTFieldDescriptor. The setter body is empty, so values assigned
                ' here are dropped.
                Return Me.ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

            End Set
        End Property

        Private _isVisible As Boolean = True

        <System.ComponentModel.Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Stores only the flag; the control's Visible property is unchanged.
                Me._isVisible = value

            End Set
        End Property

        Private _tooltip As String = String.Empty

        ''' <summary>
        ''' The field is typed Object while the property is Boolean. It starts as False, and the
        ''' getter converts it back to Boolean on each read.
        ''' </summary>
        Private _SelectFieldOnEntry As Object = False
        <System.ComponentModel.Browsable(True)> _
        Public Property SelectFieldOnEntry() As Boolean
            Get
                Return Me._SelectFieldOnEntry
            End Get
            Set(ByVal value As Boolean)
                Me._SelectFieldOnEntry = value

            End Set
        End Property

        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Resolves ACTField to a descriptor and applies it, or disables and hides the control when
        ''' no descriptor is found. Exceptions never leave the method.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' A cached descriptor ends the method at once, so repeated entity changes cost
                ' nothing after the first successful lookup.
                If Not ACTFieldDescriptor Is Nothing Then
                    Return
                End If
                ' A missing manager is turned into an exception that the catch below logs instead
                ' of passing it on.
                If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                ' CER_29640 Setting SubEntity to Entity now differentiates between fields in source entity and sub entity
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                ' The descriptor is cached before SetAttributes.bi runs, so even if that call
                ' fails, later calls return early.
                If Not ACTFieldDescriptor Is Nothing Then
                    CustomControls.SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
                    SetVisibleControls()
                Else
                    ' Both tests always run. An unresolved field starting with "ACTIVITY " or
                    ' "TBL_ACTIVITY " keeps its state, and any other unresolved field, including
                    ' an empty ACTField, is disabled and hidden; the match is case-sensitive.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' Failures from the lookup, from SetAttributes.bi, or from the missing-manager
                ' check are all logged with ACTField appended.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Handler for CurrentItemChanged. RefreshUI receives sender but does not read it.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            RefreshUI(sender)

        End Sub

    End Class
End Namespace
