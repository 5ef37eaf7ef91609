' A web button that carries one colour value as an ARGB integer, along with the ACT! settings that
' bind it to a record field. ValueColor converts between that integer and the stored Color.
' ACTPropertyName returns that property's name as text. The other properties hold binding,
' security, visibility and tooltip settings. The constructor attaches the click handler only
' outside design mode.
Imports Gallanex.Common.Utilities

Namespace CustomControlsWeb
<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.EditControls.UIColorButton))> _
Public Class ColorButtonGallanex
    Inherits System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Starts as Color.Empty, so ValueColor reads 0 until a value is assigned.
    ''' </summary>
    Private _Color As Color
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Every instance reports ByteArr, whatever field it is bound to.
            Return Act.Framework.Database.FieldDataType.ByteArr
        End Get
    End Property

    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.DesignerTypeConverter))> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Category("ACT!")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            ' Exposed as text over a Boolean field. Reads give "True" or "False". Writes accept
            ' those words in any case, or a number where 0 means False. Any other text throws
            ' InvalidCastException.
            _ACTisRemovable = CType(value, Boolean)
        End Set
    End Property

    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))> _
    <System.ComponentModel.Description("Set the ACT! field ")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property


    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Description("Is this Bindable ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Returns the name of the property that carries this control's value, so it must match
            ' ValueColor below.
            Return "ValueColor"
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ValueColor() As Integer
        Get
            ' Opaque white reads as -1, because ARGB FFFFFFFF is negative as a signed Integer. An
            ' unset colour reads 0.
            Return _Color.ToArgb
        End Get
        Set(ByVal value As Integer)
            ' Any Integer is accepted and its top byte becomes alpha. For example, 255 gives blue
            ' with alpha 0, which is fully transparent.
            _Color = Color.FromArgb(value)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Only True repaints the background white. False stores the flag and leaves BackColor
            ' and the base Enabled as they were.
            If value = True Then
                Me.BackColor = Color.White
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
   Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            ' The value is also forwarded to the base WebControl tooltip, which renders as the
            ' title attribute. The getter returns the stored copy.
            MyBase.ToolTip = value
        End Set
    End Property


    <System.ComponentModel.Editor("System.Windows.Forms.Design.DataMemberListEditor,System.Design", GetType( _
                System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Category("Data")> _
    Public Sub New()
        MyBase.New()
        If Not Me.DesignMode Then
            ' Attached once per instance here, so each click reaches the handler a single time.
            AddHandler Me.Click, AddressOf ColorButtonGallanex_ButtonClick
        End If
    End Sub

    Private Sub ColorButtonGallanex_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any exception raised inside the handler is written to the log under the handler's name
        ' instead of reaching the page.
        Try

        Catch ex As Exception
            LogError.Write(ex, "ColorButtonGallanex_ButtonClick")
        End Try
    End Sub

End Class
End Namespace
