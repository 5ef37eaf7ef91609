' Adapts a Janus web numeric edit box as a bound form field: designer-style "Width, Height",
' "Left, Top" and font strings become CSS entries in Style, and a set of properties carries the
' entity and field it binds to. Binding work happens in RefreshUI, reached when EntityManager is
' set to a non-null value or when the attached BindingSource raises CurrentItemChanged. It
' resolves ACTField to a field descriptor through EntityManager and passes it, with HostFramework,
' to SetAttributes.bi, so ACTField and HostFramework must be set before EntityManager. Once a
' descriptor is stored, later refreshes do nothing, and errors are logged rather than thrown.
Imports System.ComponentModel
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.utilities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.UIBase

Namespace CustomControlsWeb
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxNumericGallanex

    Inherits Janus.Web.GridEX.EditControls.NumericEditBox

#Region " Properties "
    Private _EntityName As String = String.Empty
    Private _FontValue As String
   
    <Browsable(False)> _
    Public Overloads Property Size() As String
        Get
            ' The getter returns "Width, Height" in the order the setter reads, so a value read
            ' back can be written back unchanged.
            Return Style("Width") & ", " & Style("Height")
        End Get
        Set(ByVal value As String)
            ' Text is "Width, Height": "120, 20" or "120px, 20px" gives Width 120px and Height
            ' 20px. Without a comma, Height gets the whole text and then the Width line throws
            ' ArgumentOutOfRangeException.
            Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim().Replace("px", "") & "px"
            Style("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property
    <Browsable(False)> _
    Public Overloads Property Location() As String
        Get
            ' Returns "Left, Top" in the order the setter reads, so the value round-trips the same
            ' way Size does.
            Return Style("Left") & ", " & Style("Top")
        End Get
        Set(ByVal value As String)
            ' Text is "Left, Top": "10, 30" or "10px, 30px" gives Left 10px and Top 30px. Without
            ' a comma, Top is set before the Left line throws.
            Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim().Replace("px", "") & "px"
            Style("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property
    <Browsable(False)> _
    Public Overloads Property Font() As String
        Get
            Return _FontValue
        End Get
        Set(ByVal value As String)
            ' The string is parsed with the Font type converter under the current UI culture, e.g.
            ' "Arial, 9pt, style=Bold" with a comma list separator gives Arial, size 9, bold; text
            ' it cannot parse throws before _FontValue is assigned, so the getter keeps returning
            ' the last accepted string.
            Dim _font As System.Drawing.Font
            Dim converter As TypeConverter
            converter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            _font = DirectCast(converter.ConvertFromString(Nothing, _
            System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
            _FontValue = value

            Style("font-family") = _font.Name
            ' Size is written with the invariant culture, so 8.25 becomes "8.25pt" and never
            ' "8,25pt" under a comma-decimal culture.
            Style("font-size") = _font.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
            ' Bold, italic and underline entries are removed when the font lacks them.
            If _font.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
            If _font.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
            If _font.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
            ' This runs after the underline check and keeps the underline when both are set.
            If _font.Strikeout Then Style("text-decoration") = If(_font.Underline, "underline line-through", "line-through")
            ' The Font is only read for its name, size and style flags, and Style keeps plain
            ' strings, so it can be disposed here.
            _font.Dispose()
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            ' A fixed name, the same whatever ACTField or ACTFieldType holds.
            Return "Value"
        End Get

    End Property


    Public Sub New()

        ValueType = CType(9, Janus.Web.GridEX.NumericEditValueType)

    End Sub


    Private Sub SetVisibleControls()

    End Sub

    ''' <summary>
    ''' Backing fields for the entity properties below; only the manager and binding source setters
    ''' do more than store the value.
    ''' </summary>
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityBindingSource As BindingSource
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Stored only; RefreshUI passes it to SetAttributes.bi, so it should be assigned before
    ''' EntityManager triggers that call.
    ''' </summary>
    <Browsable(False)> _
    Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    <Category("ACT!"), _
    Browsable(True), _
    System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)> _
    Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a non-null manager runs RefreshUI at once, which performs the field lookup;
    ''' assigning Nothing just clears the field without touching the control.
    ''' </summary>
    <Browsable(False)> _
    Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Moves the CurrentItemChanged subscription from the old source to the new one, so only one
    ''' source feeds EntityChanged; reassigning the same source removes and re-adds the handler,
    ''' leaving exactly one, and Nothing only unsubscribes.
    ''' </summary>
    <Browsable(False)> _
    Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            If Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            If Not value Is Nothing Then
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    <Browsable(False)> _
    Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    ''' <summary>
    ''' Reads through EntityDescriptor, which must be set first; while it is Nothing this read
    ''' throws NullReferenceException.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
    Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

#Region "Act! Table and Field Properties"
    ''' <summary>
    ''' _ACTField starts as an empty string rather than Nothing, so the StartsWith test in RefreshUI
    ''' works before ACTField is ever assigned.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True

    ''' <summary>
    ''' Holds the alias that RefreshUI resolves through EntityManager; its "ACTIVITY " or
    ''' "TBL_ACTIVITY " prefix also decides whether an unresolved field stays shown.
    ''' </summary>
    <Category("ACT!"), _
    Description("Set the ACT! field to bind to"), _
    Browsable(True), _
    System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
     Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
   Description("The users and/or teams which have privileges to this feild"), _
    Browsable(True), _
    Category("ACT!")> _
   Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property


    <Browsable(False)> _
    Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    <Category("ACT!"), _
    Browsable(False), _
    Description("Is this control bindable to an ACT! field ")> _
    Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get

        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <Category("ACT!"), _
    DefaultValue(True), _
    Browsable(False), _
    Description("Can the end-user remove this control from the form."), _
    TypeConverter(GetType(DesignerTypeConverter))> _
    Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

#End Region

    <Browsable(False)> _
    Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
        End Set
    End Property

    Private _isEnabled As Boolean = True
    ''' <summary>
    ''' Only True changes the look, setting a white background; False just records the flag, and
    ''' neither value changes Enabled.
    ''' </summary>
    <Browsable(False)> _
     Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value Then
                BackColor = System.Drawing.Color.White
            End If
        End Set
    End Property

    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing
    Private _isVisible As Boolean = True
    ''' <summary>
    ''' Records the flag only and does not change Visible.
    ''' </summary>
    <Browsable(False)> _
     Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property

    Private _tooltip As String = String.Empty
    <Category("ACT!"), _
    Browsable(True)> _
     Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
        End Set
    End Property
#End Region

#Region " Methods "

    ''' <summary>
    ''' Resolves and applies the field binding; it proceeds only while ACTFieldDescriptor is
    ''' Nothing, and since a successful lookup stores the descriptor, later calls from EntityChanged
    ''' return at once.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If Not ACTFieldDescriptor Is Nothing Then
                'The binding has been set up elsewhere
                Exit Sub
            End If
            ' A missing manager is reported through this exception, which the Catch below logs, so
            ' callers never receive it.
            If EntityManager Is Nothing Then
                Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            End If
            ' The result is written back to ACTFieldDescriptor, so a found descriptor also acts as
            ' the guard at the top on the next call.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)
            If Not ACTFieldDescriptor Is Nothing Then
                ' Receives the framework, this control, the descriptor and the manager, so
                ' HostFramework should already be set.
                SetAttributes.bi(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                SetVisibleControls()
            Else
                ' Case-sensitive prefix test: with no descriptor, "ACTIVITY Regarding" leaves the
                ' control as it is, while "Phone" or "Activity Regarding" disable and hide it. A
                ' Nothing ACTField throws here and is logged.
                If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If

        Catch ex As Exception
            ' Every failure ends here with the field name attached, so neither the EntityManager
            ' setter nor the CurrentItemChanged event gets an exception.
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)

        End Try
    End Sub

    ''' <summary>
    ''' Handler for the BindingSource's CurrentItemChanged; the sender is passed on, but RefreshUI
    ''' does not use it.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

#End Region

End Class
End Namespace
