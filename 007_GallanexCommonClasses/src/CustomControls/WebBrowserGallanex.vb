' Wraps a WebBrowser inside a Panel so it can sit on forms next to other custom controls that
' expose the same field-binding, security and layout properties. The constructor docks one browser
' to fill the panel. The properties mostly store values for the designer and other code to read.
' The exception is isEnabled, which also recolours the panel, and the layout and tooltip setters,
' which request a repaint.
Namespace CustomControls

<ToolboxBitmap(GetType(WebBrowser))> _
Public Class WebBrowserGallanex
    Inherits Panel

#Region " Class Variables "
    ''' <summary>
    ''' The field name to bind to, picked in the property grid from the list supplied by the type
    ''' converter on ACTField.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    ''' <summary>
    ''' The users or teams allowed to use this field, edited in the property grid through the custom
    ''' form editor on ACTSecurity.
    ''' </summary>
    Private _ACTSecurity As String = String.Empty
#End Region

#Region " Properites "

    'Common
    <ComponentModel.Browsable(False), ComponentModel.Category("ACT!"), ComponentModel.DefaultValue(True), ComponentModel.Description("Can the end-user remove this control from the form."), ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.Category("ACT!"), ComponentModel.Description("Set the ACT! field "), ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.Category("ACT!"), ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity As String
        Get
            Return _ACTSecurity
        End Get
        Set(value As String)
            _ACTSecurity = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Category("ACT!"), ComponentModel.Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Reports which property binding code should use; it is always the constant "Text", returned
    ''' as Object.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property

    'Layout
    <ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Only BackColor is changed here; the panel's inherited Enabled property is not set by
            ' this setter.
            _isEnabled = value
            ' False takes the parent's colour, or follows the parent once one is set.
            ' True always resets to white.
            If (Not value) AndAlso Me.Parent Is Nothing Then
                Me.ResetBackColor()
            ElseIf (Not value) Then
                ' Copies the parent's current colour once. For example, a parent at 240,240,240
                ' gives the panel 240,240,240 until BackColor is set again.
                Me.BackColor = Me.Parent.BackColor

            Else
                Me.BackColor = Color.White
            End If

            Invalidate()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only the flag changes; the panel's own Visible property is not touched, so hiding
            ' has to be done by code that reads this value.
            _isVisible = value
            Invalidate()
        End Set
    End Property

    'Text
    <ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' The text is only stored here; nothing in this class displays it.
            _tooltip = value
            Invalidate()
        End Set
    End Property

#End Region

#Region " Constructor and Runtime Handlers "
    ''' <summary>
    ''' The browser is not kept in a field, so later code must reach it through Controls, where it
    ''' is the only child added here. Dock Fill makes it resize with the panel.
    ''' </summary>
    Public Sub New()
        Dim myBrowser As New WebBrowser()
        Controls.Add(myBrowser)
        myBrowser.Dock = DockStyle.Fill
    End Sub
#End Region

#Region " Custom Control Logic "
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
End Namespace
