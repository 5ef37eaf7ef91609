' A ListBox that carries the same ACT! designer metadata as the sibling controls and replaces the
' built-in keyboard search with multi-character type-ahead. Each key press appends to
' m_SearchString, selects the first item starting with the accumulated text, and restarts
' TimerKeyPress. When 750 ms pass with no key, the timer's Tick clears the buffer and stops
' itself. The two handlers share only that string and that timer.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Act.Framework
Imports System.Drawing
Imports System.IO.Path

Imports Gallanex.Common

Namespace CustomControls
<ToolboxBitmap(GetType(ListBox))> Public Class ListBoxGallanex
    Inherits ListBox


#Region " Declarations "
    ''' <summary>
    ''' Created on the first key press rather than in the constructor; because it is declared
    ''' WithEvents, assigning the new Timer wires the Tick handler below automatically.
    ''' </summary>
    Friend WithEvents TimerKeyPress As System.Windows.Forms.Timer
    ''' <summary>
    ''' Characters typed since the last pause; empty means the next key starts a new search.
    ''' </summary>
    Dim m_SearchString As String = String.Empty
#End Region


#Region " Constructor "

    Public Sub New()

        MyBase.New()

    End Sub

#End Region


#Region " ACT! Variables "

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Dim _isEnabled As Boolean = True
    Dim _isVisible As Boolean = True
    Dim _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty

#End Region

#Region " ACT! Properties "


    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Reports Text whatever the control's state, so a binder always sees a text field.
            Return Act.Framework.Database.FieldDataType.Text
        End Get
    End Property

    ''' <summary>
    ''' Exposed as String for the designer's type converter but stored as Boolean; the setter goes
    ''' through CBool, which throws on text it cannot read as a boolean or number.
    ''' </summary>
    <DefaultValue(True)> _
    <Browsable(False)> _
    <Description("Can the end-user remove this control from the form.")> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    <Category("ACT!")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = CBool(Value)
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("Set the ACT! field ")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <Category("ACT!")> _
    <Description("Is this Bindable ")> _
    <Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    ''' <summary>
    ''' For a ListBox, Text is the selected item's text, so binding through it goes by the current
    ''' selection.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Setting False copies Parent.BackColor, so the control must already have a parent; setting
    ''' True forces white.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                BackColor = Parent.BackColor
            Else
                BackColor = Color.White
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

            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Runs 750 ms after the last key; disabling the timer and clearing the buffer makes the next
    ''' key start a fresh prefix.
    ''' </summary>
    Private Sub TimerKeyPress_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerKeyPress.Tick
        TimerKeyPress.Enabled = False
        m_SearchString = String.Empty
    End Sub
    Private Sub lbVisible_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If TimerKeyPress Is Nothing Then
                TimerKeyPress = New System.Windows.Forms.Timer
            End If
            ' Stop followed by Enabled = True restarts the countdown, so the 750 ms pause is
            ' measured from this key rather than from the first one.
            TimerKeyPress.Interval = 750
            TimerKeyPress.Stop()
            TimerKeyPress.Enabled = True
            Dim nIndex As Integer
            ' Example: pressing b then r within 750 ms searches "br", and FindString returns the
            ' first item from the top that begins with it, ignoring case. A key that gives no
            ' match leaves the selection alone but stays in the buffer until the pause clears it.
            m_SearchString &= e.KeyChar
            nIndex = Me.FindString(m_SearchString)
            If nIndex <> -1 Then
                Me.SelectedIndex = nIndex
                Me.SetSelected(nIndex, True)
            End If
            ' Marks the key handled so the ListBox's own single-letter search does not move the
            ' selection a second time.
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
