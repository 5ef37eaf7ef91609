' Implements a web button that holds one color value as a packed ARGB integer, together with ACT!
' metadata for the designer: the bound field name, a security string, and bindable and removable
' flags. ACTPropertyName names ValueColor as the property that carries the value. ACTFieldType
' reports Alpha whatever _ACTFieldType holds. The enabled and visible flags live in private
' fields, apart from the base Enabled and Visible. The Click handler is attached in the
' constructor, but only outside design mode.
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Imports Act.Framework.Database

Namespace CustomControlsWeb

<ToolboxBitmap(GetType(Janus.Windows.EditControls.UIColorButton))> _
Public Class ColorButtonGallanex
    Inherits System.Web.UI.WebControls.Button

    Private _Color As System.Drawing.Color
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' Returns Alpha on every call; the _ACTFieldType field is not consulted.
    ''' </summary>
    <Browsable(False)> ReadOnly Property ACTFieldType() As FieldDataType
        Get
            Return FieldDataType.Alpha
        End Get
    End Property


    ''' <summary>
    ''' Exposes a Boolean as a string for the designer type converter. The getter yields "True" or
    ''' "False". The setter parses with CBool, which also accepts numeric strings and throws
    ''' InvalidCastException on text such as "yes".
    ''' </summary>
    <System.ComponentModel.Category("ACT!"), Browsable(False), System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Can the end-user remove this control from the form."), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
   Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)

        End Set
    End Property
    <Browsable(True), System.ComponentModel.Description("Set the ACT! field "), _
     System.ComponentModel.Category("ACT!"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
     Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <Browsable(True), System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), System.ComponentModel.Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <Browsable(False), _
  System.ComponentModel.Description("Is this Bindable "), _
  System.ComponentModel.Category("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set

    End Property


    <Browsable(False)> Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "ValueColor"
        End Get
    End Property

    ''' <summary>
    ''' Packs the color as a signed ARGB integer. Opaque white is &amp;HFFFFFFFF, which is -1, and
    ''' FromArgb(-1) restores A, R, G and B as 255. An unset color is Color.Empty, whose ToArgb is
    ''' 0.
    ''' </summary>
    <Browsable(False)> Property ValueColor() As Integer
        Get
            Return _Color.ToArgb
        End Get
        Set(ByVal Value As Integer)
            _Color = Color.FromArgb(Value)
        End Set
    End Property

    <Browsable(False)> Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
            ' Enabling also resets the background to white. Setting False leaves the back color as
            ' it was, and neither case touches the base Enabled property.
            If Value = True Then
                MyBase.BackColor = Color.White
            End If
        End Set
    End Property
    <Browsable(False)> Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal Value As Boolean)
            ' Only the private flag changes; the base Visible property and rendering are
            ' unaffected.
            _isVisible = Value
        End Set
    End Property
    <Category("ACT!"), Browsable(True)> Public Overrides Property ToolTip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' The tooltip is kept in a private field instead of the base class's view-state
            ' storage, so it is not persisted across postbacks.
            _tooltip = value
        End Set
    End Property

    <System.ComponentModel.Category("Data"), _
       System.ComponentModel.Editor("System.Windows.Forms.Design.DataMemberListEditor," & _
           "System.Design", GetType(System.Drawing.Design.UITypeEditor))> _
    Public Sub New()
        ' DesignMode is checked so that the designer's instance does not subscribe to Click; at
        ' run time every instance does.
        If Not DesignMode Then
            AddHandler Click, AddressOf ColorButtonGallanex_ButtonClick
        End If

    End Sub

    Private Sub ColorButtonGallanex_ButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Try


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ColorButtonGallanex_ButtonClick")
        End Try
    End Sub
End Class
End Namespace
