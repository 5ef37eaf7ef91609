' Opens the link label's own Text as a web page when clicked, and keeps designer metadata (bound
' field name, security text, removable flag, tooltip) for host code to read. LinkClicked passes
' Text to GetWebAddress, which accepts only http and https addresses, and then launches the result
' through the shell. ACTPropertyName and ACTFieldType tell host code which property and field type
' a binding should use.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Global
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework.Connection
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.LinkLabel))> _
Public Class LinkLabelGallanex
    Inherits System.Windows.Forms.LinkLabel

#Region "Properties"

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' Always reports Text; the _ACTFieldType field is not read.
    ''' </summary>
    <Browsable(False)> _
         Public ReadOnly Property ACTFieldType() As FieldDataType
        Get
            Return FieldDataType.Text
        End Get
    End Property

    <DefaultValue(True), _
   Category("ACT!"), _
      Browsable(False), _
    TypeConverter(GetType(DesignerTypeConverter)), _
      Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            ' Exposes the Boolean flag as a string for the designer's type converter; the setter
            ' uses CBool, so text such as "abc" throws InvalidCastException.
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    <Browsable(True), Category("ACT!"), _
     TypeConverter(GetType(ACTCustomTableFieldList)), _
       Description("Set the ACT! field ")> _
   Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <Browsable(True), Category("ACT!"), _
  Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor)), _
    Description("The users and/or teams which have privileges to this feild")> _
  Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    <Browsable(False), Category("ACT!"), _
     Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property
    ''' <summary>
    ''' Names the property host code should bind, here the link's Text.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property

    <Browsable(False)> _
     Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then
                ' Uses the Parent's background, or the inherited default when there is no Parent yet.
                ' Setting it to True always forces a white background.
                If Parent Is Nothing Then
                    ResetBackColor()
                Else
                    BackColor = Parent.BackColor
                End If
            Else
                BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only records the flag and repaints; the control's Visible property is not changed.
    ''' </summary>
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Invalidate()
        End Set
    End Property


    <Browsable(True), Category("Custom")> _
     Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value
            Invalidate()
        End Set
    End Property

#End Region

#Region "Methods"
    Private Sub Mybase_LinkClicked() Handles Me.LinkClicked
        'Launch default browser and Navigate to address in .Text()
        Try
            ' Only addresses accepted by GetWebAddress are opened. Exceptions from launching are
            ' swallowed, so a failed launch leaves the click without effect.
            Dim address As Uri = GetWebAddress(Me.Text)
            If address IsNot Nothing Then
                Diagnostics.Process.Start(address.AbsoluteUri)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function GetWebAddress(ByVal value As String) As Uri
        If String.IsNullOrWhiteSpace(value) Then Return Nothing
        Dim text As String = value.Trim()
        Dim address As Uri = Nothing
        ' The "://" check stops the prefix from being added to text that already names a scheme
        ' but failed to parse; such text stays unparsed and the function returns Nothing.
        If Not Uri.TryCreate(text, UriKind.Absolute, address) AndAlso Not text.Contains("://") Then
            Uri.TryCreate("http://" & text, UriKind.Absolute, address)
        End If
        If address Is Nothing Then Return Nothing
        If address.Scheme <> Uri.UriSchemeHttp AndAlso address.Scheme <> Uri.UriSchemeHttps Then Return Nothing
        Return address
    End Function

    Private Sub Mybase_LinkClickedDone()
    End Sub

#End Region

End Class
End Namespace
