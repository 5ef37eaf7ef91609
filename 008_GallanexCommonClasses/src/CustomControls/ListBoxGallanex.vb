' Gives a list box type-ahead search. Each key press appends to a search buffer and selects the
' first item whose text starts with it, and a 750 ms timer clears the buffer once the user pauses.
' The key handler and the Tick handler share the buffer and the timer, which is created on the
' first key press. The other members store designer metadata for host code, with ACTPropertyName
' naming Text as the bound property.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Global
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework.Connection
Imports System.Windows.Forms
Imports System.Windows.Forms.Design


Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.ListBox))> _
Public Class ListBoxGallanex
    Inherits System.Windows.Forms.ListBox

#Region "Properties"

    ''' <summary>
    ''' Created lazily in the key handler; because it is a WithEvents field, assigning it wires up
    ''' TimerKeyPress_Tick.
    ''' </summary>
    Friend WithEvents TimerKeyPress As System.Windows.Forms.Timer
    ''' <summary>
    ''' Holds the characters typed since the last pause; the timer tick clears it.
    ''' </summary>
    Private m_SearchString As String = String.Empty

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty

    <Browsable(False)> _
     Public ReadOnly Property ACTFieldType() As FieldDataType
        Get
            Return FieldDataType.Text
        End Get
    End Property

    <DefaultValue(True), _
      Browsable(False), _
      Category("ACT!"), _
      TypeConverter(GetType(DesignerTypeConverter)), _
      Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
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

    <Browsable(False), _
     Category("ACT!"), _
     Description("Is this Bindable ")> _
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
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Disabling copies the parent's BackColor, so a Parent must exist at that point, while
    ''' enabling always sets white. Only the flag and the colour change, not the control's Enabled
    ''' state.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then
                BackColor = Parent.BackColor
            Else
                BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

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
    ''' <summary>
    ''' Works as a one-shot timer: it stops itself and empties the buffer, so the next key press
    ''' starts a fresh search.
    ''' </summary>
    Private Sub TimerKeyPress_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerKeyPress.Tick
        TimerKeyPress.Enabled = False
        m_SearchString = String.Empty
    End Sub

    Private Sub lbVisible_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            If TimerKeyPress Is Nothing Then
                TimerKeyPress = New System.Windows.Forms.Timer
            End If
            ' Stop followed by Enabled = True restarts the 750 ms countdown, so each key press
            ' extends the window. Typing "s" then "m" within 750 ms searches for "sm", while a
            ' longer pause before "m" searches for "m" alone.
            TimerKeyPress.Interval = 750
            TimerKeyPress.Stop()
            TimerKeyPress.Enabled = True
            m_SearchString = m_SearchString & e.KeyChar
            ' FindString matches items by case-insensitive prefix and returns -1 when nothing
            ' matches. In that case the selection stays where it was, but the typed character
            ' remains in the buffer.
            Dim intIndex As Integer = FindString(m_SearchString)
            If intIndex <> -1 Then
                SelectedIndex = intIndex
                ' SetSelected also marks the item when the list allows multiple selection.
                SetSelected(intIndex, True)
            End If
            ' Marks the key as handled so the list box's built-in single-character search does not
            ' override this selection.
            e.Handled = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub Me_Changed() Handles Me.SelectedIndexChanged
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region

End Class
End Namespace
