' Two web date controls that carry designer-facing binding metadata: a drop-down picker built on
' the Janus web CalendarCombo, and a month view built on the ASP.NET Calendar. Each control tells
' callers which property holds its value through ACTPropertyName. It also keeps a field name, a
' security string and bindable, removable and visibility flags in private fields and returns them
' as they were stored. Size and Location turn "x, y" text into inline style entries with px units
' and read them back the same way. The drop-down also holds entity context that other code
' assigns. Its EntityName setter runs a descriptor lookup only in design mode, only once a field
' is set, and swallows any error from it.
Imports System.ComponentModel
Imports Act.Framework
Imports Gallanex.Common.Classes.CustomControls
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System
Imports System.Windows.Forms.BindingSource


Namespace CustomControlsWeb
    ''' <summary>
    ''' Web drop-down date picker whose toolbox bitmap comes from the Windows Forms CalendarCombo
    ''' type while its base class is the Janus web edition. Apart from the design-mode lookup in
    ''' EntityName and the style parsing in Size and Location, its properties only store what
    ''' callers assign.
    ''' </summary>
    <ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> _
    Public Class CalendarCombo
        Inherits Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo


#Region "Variables"
        ''' <summary>
        ''' Starts empty rather than Nothing, so the IsNot Nothing test in the EntityName setter
        ''' fails only after an explicit Nothing assignment.
        ''' </summary>
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor  'ie Account, or Contact 
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        ''' <summary>
        ''' Passed to GetEntityManager by the EntityName setter in design mode, so it needs
        ''' assigning before the entity name; the property itself does no checking.
        ''' </summary>
        Private _HostFramework As ActFramework
        Private _ACTField As String = String.Empty


        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to Date; the ACTFieldType setter can replace it.
        ''' </summary>
        Private _ACTFieldType As FieldDataType = FieldDataType.Date

        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        'set these to nothing otherwise when the component is dropped on a form, it picks up garbage
        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

#End Region

#Region " Unique Properties"

        ''' <summary>
        ''' Tells callers the name of the property that carries the control's value, so it must stay
        ''' equal to the DateValue property name below if that is renamed.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "DateValue"
            End Get
        End Property

        <Browsable(False)> _
        Public Property DateValue() As Date
            Get
                Return MyBase.Value
            End Get
            Set(ByVal value As Date)
                ' The value arrives typed as Date, so IsDate accepts it and CDate hands it to the
                ' base Value unchanged.
                If IsDate(value) Then MyBase.Value = CDate(value)
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                ' The name is stored before the lookup, so it stands even when the lookup below
                ' throws.
                _EntityName = value

                ' Any exception from the design-time lookup is caught and dropped, so setting
                ' EntityName does not fail.
                Try
                    If DesignMode Then

                        ' VB And evaluates both operands. ACTField <> Nothing compares with
                        ' Nothing treated as an empty string, so an empty field name skips the
                        ' lookup.
                        If _EntityName IsNot Nothing And ACTField <> Nothing Then
                            ' Finds the field's descriptor by its alias in the entity manager
                            ' built from HostFramework and the entity name; any error raised here
                            ' ends in the Catch below.
                            Dim temp = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, CustomSubEntity.GetEntityManager(HostFramework, _EntityName))
                            If temp IsNot Nothing Then
                            End If
                        End If

                    End If

                Catch ex As Exception

                End Try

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
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property

        <Browsable(False)> _
       Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))

                ' Stores the manager only; no list or descriptor is derived from it here.
                _EntityManager = value

                If value IsNot Nothing Then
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
                ' Reads straight through EntityDescriptor, so it throws NullReferenceException
                ' until that property has been assigned.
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

        ''' <summary>
        ''' The field-list type converter supplies the choices shown in the designer; the value is
        ''' kept as plain text with no check here.
        ''' </summary>
        <Browsable(True)> _
       <TypeConverter(GetType(ACTCustomTableFieldList))> _
       <Description("Set the ACT! field to bind to")> _
       <Category("ACT!")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Edited in the designer through the custom UITypeEditor; the class keeps the result as an
        ''' uninterpreted string.
        ''' </summary>
        <Category("ACT!")> _
           <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
            <Browsable(True)> _
            <Description("The users and/or teams which have privileges to this feild")> _
            Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' Backing field shared with FieldDescriptor below; this property is the one whose setter
        ''' writes it.
        ''' </summary>
        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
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

        ''' <summary>
        ''' Reads the same field as ACTFieldDescriptor; the setter stores nothing, so assignments
        ''' here leave the descriptor as it was.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                'temp fix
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
        <DefaultValue(True)> _
        <Browsable(False)> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        <Browsable(False)> _
       Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' Only the stored flag changes; the control's own Enabled property is not set, and
                ' BackColor ends as White for either value.
                _isEnabled = value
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
                ' Stores the flag only; the control's Visible property is left as it is.
                _isVisible = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Returns width first, then height, each with its unit, for example "120px,
                ' 300px".
                Return Style.Item("Width") & ", " & Style.Item("Height")
            End Get
            Set(ByVal value As String)
                'eg 120px, 300px
                Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Width is the text before the comma. For "120px, 300px" each part is trimmed,
                ' loses any px and gets px back, which gives Height 300px and Width 120px. Other
                ' units are kept and px is added after them, so "50%" becomes "50%px". With no
                ' comma IndexOf is -1, so Height already holds the whole text plus px when this
                ' line throws ArgumentOutOfRangeException.
                Style.Item("Width") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Left comes first, then Top, each as stored in the style, so "10px, 20px" reads
                ' back the way it was assigned.
                Return Style.Item("Left") & ", " & Style.Item("Top")
            End Get
            Set(ByVal value As String)
                'eg 120px, 300px
                Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Parses like Size: text before the comma becomes Left and text after it becomes
                ' Top, each with px added back. Input without a comma throws here after Top has
                ' been set.
                Style.Item("Left") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property

#End Region

        
    End Class

    ''' <summary>
    ''' ASP.NET Calendar carrying the same binding metadata as the drop-down, with a fixed Date
    ''' field type; its toolbox icon comes from the Windows Forms MonthCalendar.
    ''' </summary>
    <Global.System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.MonthCalendar))> _
 Public Class CalendarMonthGallanex
        Inherits System.Web.UI.WebControls.Calendar

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType
        Private _ACTSecurity As String = String.Empty

        'set these to nothing otherwise when the component is dropped on a form, it picks up garbage
        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

      

        <Browsable(False)> _
        Public Property Size() As String
            Get
                Return Style.Item("Width") & ", " & Style.Item("Height")
            End Get
            Set(ByVal value As String)
                'eg 120px, 300px
                Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                ' Same parsing as the drop-down's Size: "120, 300" gives Width 120px and Height
                ' 300px, and text without a comma throws here once Height is already written.
                Style.Item("Width") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                Return Style.Item("Left") & ", " & Style.Item("Top")
            End Get
            Set(ByVal value As String)
                'eg 120px, 300px
                Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Style.Item("Left") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") & "px"
            End Set
        End Property

        ''' <summary>
        ''' Exposes the style's font as text. The getter joins only font-family and font-size, for
        ''' example "Arial, 10pt", and leaves out weight, style and decoration.
        ''' </summary>
        <Browsable(False)> _
      Public Property [Font]() As String
            Get
                Return Style("font-family") & ", " & Style("font-size")
            End Get
            Set(ByVal value As String)
                Dim fontObj As Font
                Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
                ' The Font type converter parses the text using the current UI culture, for
                ' example "Arial, 10pt, style=Bold". Text it cannot parse throws before any style
                ' entry changes.
                fontObj = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), Font)
                Style("font-family") = fontObj.Name
                ' The size is written with the invariant culture, so a size of 10.5 comes out as
                ' "10.5pt".
                Style("font-size") = (fontObj.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt")
                ' Entries for attributes the font lacks are removed. Assigning a plain font after
                ' a bold one clears font-weight, and the same holds for italic and
                ' text-decoration.
                If fontObj.Bold Then
                    Style("font-weight") = "700"
                Else
                    Style.Remove("font-weight")
                End If
                If fontObj.Italic Then
                    Style("font-style") = "italic"
                Else
                    Style.Remove("font-style")
                End If
                If fontObj.Underline Then
                    Style("text-decoration") = "underline"
                Else
                    Style.Remove("text-decoration")
                End If
                ' Strikeout appends to the same text-decoration entry after underline, so a font
                ' with both gets both.
                If fontObj.Strikeout Then
                    Style("text-decoration") = (Style("text-decoration") & " line-through").Trim
                End If
                ' Only the font's values are copied into the style, so the parsed Font object is
                ' released here.
                fontObj.Dispose()
            End Set
        End Property

        ''' <summary>
        ''' Pls all calling functions to assume ACTFieldType is FILEDTYPE date
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                ' Returns DATE whatever ACTField names, and there is no setter, so callers cannot
                ' change it.
                Return Database.FieldDataType.DATE
            End Get
        End Property

        <Browsable(False)> _
       <DefaultValue(True)> _
       <Category("ACT!")> _
       <Description("Can the end-user remove this control from the form.")> _
       <TypeConverter(GetType(DesignerTypeConverter))> _
       Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                ' Same text-to-Boolean rule as the drop-down: "True", "False" or numeric text is
                ' accepted, and any other text makes CBool throw.
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Description("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Description("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False)> _
       <Description("Is this Bindable ")> _
       <Category("ACT!")> _
       Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Fixed name handed to callers that ask which property holds the control's value;
                ' the drop-down returns DateValue instead.
                Return "SelectionStart"
            End Get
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

        ''' <summary>
        ''' Adds nothing to the base constructor; the fields keep their declared defaults.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Draws the disabled and hidden overlay images at the bottom-right corner of the clip
        ''' rectangle. With a 200 by 100 clip and a 16 by 16 image, the image's top-left lands at
        ''' 184, 84. Both images use the same corner, so when both apply the hidden image is drawn
        ''' over the disabled one.
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            ' This class declares no IsEnabled member, so the check uses the one the base class
            ' supplies rather than _isEnabled.
            If Not Me.IsEnabled Then
                e.Graphics.DrawImage(Me.imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If

            ' isVisible is this class's own stored flag, not the control's Visible property.
            If Not isVisible Then
                e.Graphics.DrawImage(Me.imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

    End Class

End Namespace
