Imports System.ComponentModel
Imports System.Drawing.Design
Namespace CustomControls
''' <summary>
''' List box for the designer that selects items as the user types a prefix, such as "sm" for
''' "Smith".
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.ListBox))> _
Public Class ListBoxGallanex
    Inherits System.Windows.Forms.ListBox

    ''' <summary>
    ''' Created on the first key press, not in the constructor.
    ''' </summary>
    Friend WithEvents TimerKeyPress As System.Windows.Forms.Timer
    Private m_SearchString As String = String.Empty

    Private _ACTField As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As ACT.Framework.Database.FieldDataType
        Get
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
            ' The name of the member that the bound field value is read from and written to.
            Return "Text"  'Return the member property be displayed
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' This only changes colours. The Enabled property is left as it is.
            _isEnabled = value
            If Not value Then
                ' A disabled control takes the parent's colour, so Parent must be set before this
                ' is turned off. An enabled control is always white.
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
            ' Stores the flag only. Visible is not changed.
            _isVisible = value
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

    Private Sub TimerKeyPress_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerKeyPress.Tick
        ' A 750 ms tick ends the current search, so the next key starts a new prefix.
        TimerKeyPress.Enabled = False
        m_SearchString = String.Empty
    End Sub

    Private Sub lbVisible_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If TimerKeyPress Is Nothing Then TimerKeyPress = New Timer()
            TimerKeyPress.Interval = 750
            TimerKeyPress.Stop()
            TimerKeyPress.Enabled = True
            Dim intSelected As Integer
            ' Quick keys add up, so "s" then "m" searches "sm". FindString matches the first item
            ' starting with that prefix, ignoring case.
            m_SearchString &= e.KeyChar
            intSelected = FindString(m_SearchString)
            ' With no match the selection stays as it is, and the string keeps growing until the
            ' tick clears it.
            If intSelected <> -1 Then
                Me.SelectedIndex = intSelected
                '************************************************************************
                'BUG 4892- SelectedItems property doesn’t refresh when using ALT+KEY select
                'Now call SetSelected to update teh SelectedItems property.
                'Ok so Select changes selectedIndex, but I kow eed to fire the set selected and that will update teh selected items property.
                Me.SetSelected(intSelected, True)
            End If
            ' Always handled, even with no match, so the base list box never runs its own
            ' single-letter search.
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
End Class
End Namespace
