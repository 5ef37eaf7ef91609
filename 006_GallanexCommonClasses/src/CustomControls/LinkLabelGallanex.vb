' A LinkLabel that carries ACT! field metadata for the designer (field name, security string,
' bindable flag) and opens its own Text as a web or mail link when clicked. A click goes through
' GetLinkUri, which turns the text into a Uri or Nothing, and only a non-Nothing result is passed
' to Process.Start. isEnabled and isVisible only store their own flags and repaint. They never
' touch the base Enabled or Visible, though isEnabled also swaps the back color.
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.LinkLabel))> _
Public Class LinkLabelGallanex
    Inherits System.Windows.Forms.LinkLabel

    Private _ACTField As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As ACT.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As ACT.Framework.Database.FieldDataType
        Get
            ' The _ACTFieldType field is not read here: the value is always the enum member whose
            ' underlying number is 1.
            Return CType(1, ACT.Framework.Database.FieldDataType)
        End Get
    End Property

    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(True), _
    Description("Set the ACT! field "), _
    TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(True), _
    Description("The users and/or teams which have privileges to this feild"), _
    System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            ' Set through the attached UI type editor in the designer and kept as one opaque
            ' string.
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(False), _
    Description("Is this Bindable ")> _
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
            ' Tells binding code that the bound value lives in the Text property.
            Return "Text"
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                ' When disabled, the back color matches the parent's, and when enabled it is
                ' forced to white, whatever it was before.
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            ' Only records the flag and repaints. The control stays shown or hidden according to
            ' the base Visible.
            Invalidate() 'Cause if this Construct is called from the designer, it has to be updated dynamically.
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate() 'Why do I do this???? Cause if this Construct is called from the designer, it has to be updated dynamically.
        End Set
    End Property

    ''' <summary>
    ''' The empty Catch means a bad link or a failed launch never raises out of the click.
    ''' </summary>
    Private Sub Mybase_LinkClicked() Handles Me.LinkClicked
        Try
            Dim link As Uri = GetLinkUri(Text)
            If link IsNot Nothing Then
                ' AbsoluteUri passes the parsed, escaped form rather than the raw text.
                System.Diagnostics.Process.Start(link.AbsoluteUri)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Shared Function GetLinkUri(ByVal value As String) As Uri
        ' Empty or blank text yields Nothing, so clicking it does nothing.
        If String.IsNullOrWhiteSpace(value) Then Return Nothing
        Dim candidate As String = value.Trim()
        Dim result As Uri = Nothing
        If Not Uri.TryCreate(candidate, UriKind.Absolute, result) Then
            If Not Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & candidate, UriKind.Absolute, result) Then Return Nothing
        End If
        ' Scheme comparison ignores case. Only http, https and mailto get through.
        If String.Equals(result.Scheme, Uri.UriSchemeHttp, StringComparison.OrdinalIgnoreCase) OrElse _
            String.Equals(result.Scheme, Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) OrElse _
            String.Equals(result.Scheme, Uri.UriSchemeMailto, StringComparison.OrdinalIgnoreCase) Then
            Return result
        End If
        ' Any other scheme that parsed, such as ftp or file, is refused here.
        Return Nothing
    End Function
End Class
End Namespace
