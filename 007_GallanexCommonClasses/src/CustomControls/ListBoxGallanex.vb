' A list box with multi-character type-ahead. Each key press adds a character to a search prefix
' and selects the first item that starts with it. A 750 ms timer clears the prefix once typing
' pauses. The box also holds the ACT! settings and display flags used by the other custom
' controls; these only store values, apart from the background change and repaints in isEnabled,
' isVisible and Tooltip.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Threading

Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls._ComponentEditors
Imports System.Drawing.Design


Namespace CustomControls

    <ToolboxBitmap(GetType(ListBox))> _
    Public Class ListBoxGallanex : Inherits ListBox

        ''' <summary>
        ''' Type-ahead prefix shared by the KeyPress handler, which extends it, and the timer Tick
        ''' handler, which clears it.
        ''' </summary>
        Private m_SearchString As String = String.Empty

#Region " Windows Form Designer generated code "

        ''' <summary>
        ''' Declared WithEvents, so the Handles clause on TimerKeyPress_Tick attaches as soon as the
        ''' KeyPress handler creates the timer.
        ''' </summary>
        Friend WithEvents TimerKeyPress As Windows.Forms.Timer

#End Region


        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty

        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return Act.Framework.Database.FieldDataType.String
            End Get
        End Property


        ''' <summary>
        ''' The String value is converted to and from the Boolean field; text that is not a Boolean
        ''' throws on set.
        ''' </summary>
        <Browsable(False), CategoryAttribute("ACT!"), DefaultValueAttribute(True), TypeConverterAttribute(GetType(DesignerTypeConverter)), DescriptionAttribute("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(True), DescriptionAttribute("Set the ACT! field "), CategoryAttribute("ACT!"), TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Browsable(True), CategoryAttribute("ACT!"), EditorAttribute(GetType(myFormPropertyEditor), GetType(UITypeEditor)), DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False), CategoryAttribute("ACT!"), DescriptionAttribute("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName()
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Changes appearance only; ListBox.Enabled is untouched.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                If value = False Then
                    ' With no parent, the colour goes back to the default rather than reading
                    ' Parent, so this setter also works before the list box is added to a form.
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(True), CategoryAttribute("Custom")> _
      Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property


        ''' <summary>
        ''' Disabling the timer makes it fire only once per pause. Clearing the prefix means the
        ''' next key starts a new search.
        ''' </summary>
        Private Sub TimerKeyPress_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerKeyPress.Tick
            TimerKeyPress.Enabled = False
            m_SearchString = String.Empty
        End Sub

        ''' <summary>
        ''' Handles type-ahead. Example: pressing "s" then "m" within 750 ms builds "sm" and selects
        ''' the first item starting with "Sm" or "sm", such as "Smith".
        ''' </summary>
        Private Sub lbVisible_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
            Try

                ' The timer is created on the first key press. Assigning the WithEvents field also
                ' connects its Tick handler.
                If TimerKeyPress Is Nothing Then TimerKeyPress = New Windows.Forms.Timer
                TimerKeyPress.Interval = 750
                ' Stopping and then enabling restarts the countdown, so the 750 ms are counted
                ' from the last key, not the first.
                TimerKeyPress.Stop()
                TimerKeyPress.Enabled = True
                m_SearchString &= e.KeyChar

                ' FindString matches a prefix without regard to case, searching from the top, and
                ' returns -1 when nothing matches. When there is no match, the selection stays the
                ' same and the prefix keeps growing until the timer clears it.
                Dim index As Integer = FindString(m_SearchString)
                If index <> -1 Then
                    SelectedIndex = index
                    SetSelected(index, True)
                End If

                ' Marking the key handled prevents ListBox's built-in one-character search from
                ' moving the selection after this one.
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

        ''' <summary>
        ''' All type-ahead state starts empty. The timer is not created here; the first key press
        ''' creates it.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace
