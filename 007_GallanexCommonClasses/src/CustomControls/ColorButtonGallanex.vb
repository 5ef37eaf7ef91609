' Wraps a colour-picker button so that its chosen colour can be read and written as an integer
' ARGB value, through the property that ACTPropertyName names. The current colour is held in
' _Color. Three paths keep it current: the ValueColor setter, the SelectedColorChanged handler,
' and the click handler attached in the constructor. The ACT-prefixed properties and Tooltip are
' designer-facing values that are only stored and returned. isEnabled and isVisible change the
' button's look and trigger a repaint.
Imports Act.Framework.Database
Imports System.Drawing
Imports Gallanex.Common.Utilities

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.EditControls.UIColorButton))> _
Public Class ColorButtonGallanex
    Inherits Janus.Windows.EditControls.UIColorButton

#Region "Property Variables"
    ''' <summary>
    ''' Backing colour for ValueColor, overwritten by whichever of the setter, the selection-changed
    ''' handler or the click handler ran last; before any of them it is the default Color, whose
    ''' ToArgb is 0.
    ''' </summary>
    Private _Color As Color
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty
#End Region


    <System.ComponentModel.Browsable(False)> _
     Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Returns Lookup for every instance, whatever ACTField holds.
            Return FieldDataType.Lookup
        End Get
    End Property

    <System.ComponentModel.Description("Can the end-user remove this control from the form."), _
      System.ComponentModel.Category("ACT!"), _
      System.ComponentModel.DefaultValue(True), _
      System.ComponentModel.Browsable(False), _
      System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property


    <System.ComponentModel.Description("Set the ACT! field "), _
      System.ComponentModel.Browsable(True), _
      System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList)), _
      System.ComponentModel.Category("ACT!")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.Category("ACT!"), _
       System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
        System.ComponentModel.Browsable(True)> _
      Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False), _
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

    <System.ComponentModel.Browsable(False)> _
Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Tells a binding layer to read and write ValueColor, so the stored value is an
            ' Integer rather than a Color.
            Return "ValueColor"
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ValueColor() As Integer
        Get
            ' For example, opaque red converts to &HFFFF0000, which is -65536 as an Integer.
            Return _Color.ToArgb
        End Get
        Set(ByVal value As Integer)
            _Color = Color.FromArgb(value)
            ' Pushes the converted colour to the button itself, so what is shown matches what
            ' ValueColor will return.
            Me.SelectedColor = _Color
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Only the flag and the back colour change here; the inherited Enabled property is not
            ' set.
            If value = False Then
                ' The disabled look borrows the parent's back colour, or the inherited default
                ' before the control sits in a parent.
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                ' Enabled state is always drawn on white, whatever the back colour was before it
                ' was disabled.
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            ' The flag is stored and the control repainted; the inherited Visible property is not
            ' touched.
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
          System.ComponentModel.Category("Custom")> Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Category("Data"), System.ComponentModel.Editor("System.Windows.Forms.Design.DataMemberListEditor,System.Design", GetType(System.Drawing.Design.UITypeEditor))> _
    Public Sub New()

        ' The click handler is attached only when DesignMode reports False at construction time.
        If Not Me.DesignMode Then

            AddHandler Me.Click, AddressOf ColorButtonGallanex_ButtonClick
        End If

    End Sub


    Private Sub ColorButtonGallanex_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A failure reading the picker is logged and swallowed, leaving _Color at its previous
            ' value.
            _Color = ColorPicker.SelectedColor
        Catch ex As Exception
            LogError.Write(ex, "ColorButtonGallanex_ButtonClick")
        End Try
    End Sub


    Private Sub Me_Changed() Handles Me.SelectedColorChanged

        Try
            ' Keeps _Color in step with every selection change, so ValueColor returns the latest
            ' pick.
            _Color = Me.SelectedColor

        Catch ex As Exception : Throw ex
        End Try

    End Sub

End Class
End Namespace
