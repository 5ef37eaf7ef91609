' A toolbar panel built on a Janus command manager that offers record navigation (First, Back,
' Next, Last and an "n of m" label) and editing commands (New, Save, Save and Close, Cancel,
' Delete, Print, Math, Open Parent). The host hides groups of commands through Boolean properties
' shown in the designer, and receives each command click as a matching public event. After its
' BindingSource moves, the host calls UpdateNavBar so the navigation commands are enabled to fit
' the current row and the label is rewritten. A shared dirty flag is also kept, with one value for
' every instance of the panel.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Utilities
Friend Class usrPanelNavBar


#Region " Main Events  "

    ''' <summary>
    ''' The delegate declared here has the same signature as System.EventHandler and hides it inside
    ''' this class, so all the events below use it. The e passed to subscribers is the Janus
    ''' CommandEventArgs typed as EventArgs, so a handler can cast it to read the clicked command.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' These events are raised only from the CommandClick handler at the end of the class, one
    ''' event per command key; nothing else in the class raises them.
    ''' </summary>
    Public Event btnFirstClick As EventHandler
    Public Event btnBackClick As EventHandler
    Public Event btnNextClick As EventHandler
    Public Event btnLastClick As EventHandler
    Public Event btnDeleteClick As EventHandler
    Public Event btnNewClick As EventHandler
    Public Event btnSaveClick As EventHandler
    Public Event btnMathClick As EventHandler
    Public Event BtnCancelClick As EventHandler
    Public Event BtnSaveCloseClick As EventHandler
    Public Event BtnOpenParentClick As EventHandler
    Public Event BtnPrintClick As EventHandler

#End Region
#Region "Public properties"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


    <Category("Custom"), Description("Show/Hide the [Navigation] buttons")> _
    <Browsable(True)> _
    Public Property ACTShowNavigationButton() As Boolean
        Get
            Return _ACTShowNavigationButton
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored first, then the Boolean is mapped onto Janus InheritableBoolean,
            ' which cannot take a plain Boolean directly. All five navigation items are switched
            ' together, so hiding navigation also hides the position label.
            _ACTShowNavigationButton = value
            If value = True Then
                mnuNavFirst.Visible = InheritableBoolean.True
                mnuNavBack.Visible = InheritableBoolean.True
                mnuNavPositionText.Visible = InheritableBoolean.True
                mnuNavNext.Visible = InheritableBoolean.True
                mnuNavLast.Visible = InheritableBoolean.True
            Else
                mnuNavFirst.Visible = InheritableBoolean.False
                mnuNavBack.Visible = InheritableBoolean.False
                mnuNavPositionText.Visible = InheritableBoolean.False
                mnuNavNext.Visible = InheritableBoolean.False
                mnuNavLast.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter returns this field rather than reading the items, and item visibility changes
    ''' only when the setter runs.
    ''' </summary>
    Dim _ACTShowNavigationButton As Boolean = True


    <Category("Custom"), Description("Show/Hide the [Delete] buttons")> _
    <Browsable(True)> _
    Public Property ACTShowDeleteButton() As Boolean
        Get
            Return _ACTShowDeleteButton
        End Get
        Set(ByVal value As Boolean)
            ' This follows the navigation setter's pattern (store the flag, then map it to
            ' InheritableBoolean) but affects the single Delete item; the other Show properties
            ' below do the same for their own items.
            _ACTShowDeleteButton = value
            If value = True Then
                mnuDelete.Visible = InheritableBoolean.True
            Else
                mnuDelete.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    Dim _ACTShowDeleteButton As Boolean = True

    <Category("Custom"), Description("Show/Hide the [Parent] buttons")> _
    <Browsable(True)> _
    Public Property ACTShowOpenParentButton() As Boolean
        Get
            Return _ACTShowOpenParentButton
        End Get
        Set(ByVal value As Boolean)
            _ACTShowOpenParentButton = value

            ' Visibility only is changed here; enabling of Open Parent is not touched anywhere in
            ' this class.
            If value = True Then
                mnuOpenParent.Visible = InheritableBoolean.True
            Else
                mnuOpenParent.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    Dim _ACTShowOpenParentButton As Boolean = True

    <Category("Custom"), Description("Show/Hide the [Math] buttons")> _
    <Browsable(True)> _
    Public Property ACTShowMathButton() As Boolean
        Get
            Return _ACTShowMathButton
        End Get
        Set(ByVal value As Boolean)
            _ACTShowMathButton = value
            If value = True Then
                mnuMath.Visible = InheritableBoolean.True
            Else
                mnuMath.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    Dim _ACTShowMathButton As Boolean = True


    <Category("Custom"), Description("Show/Hide the [Print] buttons")> _
    <Browsable(True)> _
    Public Property ACTShowPrintButton() As Boolean
        Get
            Return _ACTShowPrintButton
        End Get
        Set(ByVal value As Boolean)
            _ACTShowPrintButton = value
            If value = True Then
                mnuPrint.Visible = InheritableBoolean.True
            Else
                mnuPrint.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    Dim _ACTShowPrintButton As Boolean = True


    <Category("Custom"), Description("Show/Hide the [Save] buttons")> _
     <Browsable(True)> _
    Public Property ACTShowSaveButton() As Boolean
        Get
            Return _ACTShowSaveButton
        End Get
        Set(ByVal value As Boolean)
            _ACTShowSaveButton = value
            If value = True Then
                mnuSave.Visible = InheritableBoolean.True
            Else
                mnuSave.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    Dim _ACTShowSaveButton As Boolean = True


    <Category("Custom"), Description("Show/Hide the [New] buttons")> _
     <Browsable(True)> _
    Public Property ACTShowNewButton() As Boolean
        Get
            Return _ACTShowNewButton
        End Get
        Set(ByVal value As Boolean)
            _ACTShowNewButton = value
            If value = True Then
                mnuNew.Visible = InheritableBoolean.True
            Else
                mnuNew.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    Dim _ACTShowNewButton As Boolean = True

    <Category("Custom"), Description("Show/Hide the [Cancel] buttons")> _
     <Browsable(True)> _
    Public Property ACTShowCancelButton() As Boolean
        Get
            Return _ACTShowCancelButton
        End Get
        Set(ByVal value As Boolean)
            _ACTShowCancelButton = value
            If value = True Then
                mnuCancel.Visible = InheritableBoolean.True
            Else
                mnuCancel.Visible = InheritableBoolean.False
            End If
        End Set
    End Property
    Dim _ACTShowCancelButton As Boolean = True
#End Region

#Region "Private methods"
    Sub New()
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' The panel has no design-time data source, so in the designer every paint greys the listed
    ''' commands; at run time this block does nothing and enabling is left to UpdateNavBar.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The base paint runs first so normal drawing happens before the design-mode state is
        ' applied.
        MyBase.OnPaint(e)

        ' setting the NavBar buttons 
        If Me.DesignMode = True Then
            ' These assignments repeat on every designer repaint, not just once, because they sit
            ' inside OnPaint.
            mnuNavBack.Enabled = InheritableBoolean.False
            mnuNavFirst.Enabled = InheritableBoolean.False
            mnuNavPositionText.Enabled = InheritableBoolean.False
            mnuNavNext.Enabled = InheritableBoolean.False
            mnuNavLast.Enabled = InheritableBoolean.False

            mnuNew.Enabled = InheritableBoolean.False
            mnuSave.Enabled = InheritableBoolean.False
            mnuPrint.Enabled = InheritableBoolean.False
            mnuDelete.Enabled = InheritableBoolean.False
            mnuMath.Enabled = InheritableBoolean.False
            mnuCancel.Enabled = InheritableBoolean.False
            mnuSaveClose.Enabled = InheritableBoolean.False
        End If
    End Sub
#End Region

#Region "Public methods"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Shared Property isDirty() As Boolean
        Get
            ' Because the backing field is Shared, setting the flag through one panel changes what
            ' every other panel reads; nothing in this class reads or sets it itself.
            Return _Isdirty
        End Get
        Set(ByVal value As Boolean)
            _Isdirty = value
        End Set
    End Property
    ''' <summary>
    ''' The field is Friend, so other code in the same assembly can change it directly without going
    ''' through the property.
    ''' </summary>
    Friend Shared _Isdirty As Boolean
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub UpdateNavBar(ByVal bs As BindingSource)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        mnuNavBack.Enabled = InheritableBoolean.False
        ' Navigation starts disabled and the label enabled before the BindingSource is examined,
        ' so if bs is Nothing the arrows stay off and the label keeps its previous text.
        mnuNavFirst.Enabled = InheritableBoolean.False
        mnuNavPositionText.Enabled = InheritableBoolean.True
        mnuNavNext.Enabled = InheritableBoolean.False
        mnuNavLast.Enabled = InheritableBoolean.False

        ' New is always enabled here; a screen without New hides it through ACTShowNewButton.
        mnuNew.Enabled = InheritableBoolean.True


        Try

            ' Every branch below sets all four arrows explicitly, so the reset above only matters
            ' when bs is Nothing or an exception stops the method early.
            If Not bs Is Nothing Then

                ' With zero rows BindingSource.Position is -1, so the label below reads "0 of 0";
                ' with one row it reads "1 of 1". In both cases all four arrows stay off.
                If bs.Count <= 1 Then
                    ' Only one row exists - Disable the Navigation Buttons
                    mnuNavBack.Enabled = InheritableBoolean.False
                    mnuNavFirst.Enabled = InheritableBoolean.False
                    mnuNavNext.Enabled = InheritableBoolean.False
                    mnuNavLast.Enabled = InheritableBoolean.False

                ElseIf bs.Position = 0 Then
                    ' First Item Selected
                    mnuNavFirst.Enabled = InheritableBoolean.False
                    mnuNavBack.Enabled = InheritableBoolean.False
                    mnuNavNext.Enabled = InheritableBoolean.True
                    mnuNavLast.Enabled = InheritableBoolean.True
                ElseIf (bs.Position + 1 = bs.Count) Then
                    ' Last Item Selected
                    mnuNavFirst.Enabled = InheritableBoolean.True
                    mnuNavBack.Enabled = InheritableBoolean.True
                    mnuNavNext.Enabled = InheritableBoolean.False
                    mnuNavLast.Enabled = InheritableBoolean.False
                Else
                    ' Middle item - enable them all
                    mnuNavFirst.Enabled = InheritableBoolean.True
                    mnuNavBack.Enabled = InheritableBoolean.True
                    mnuNavNext.Enabled = InheritableBoolean.True
                    mnuNavLast.Enabled = InheritableBoolean.True
                End If
                '' Update the NavBar text 
                mnuNavPositionText.Text = (bs.Position + 1).ToString & " of " & bs.Count.ToString

            End If
        Catch ex As Exception
            ' The exception is logged under this method's name and not rethrown, so the caller
            ' continues and the buttons keep whatever state was set before the failure.
            LogError.Write(ex, "usrpanelNavBar:UpdateNavBar")
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub
#End Region

#Region " NavBar event "

    ''' <summary>
    ''' One handler covers every command in the manager, so a new command needs its own Case here to
    ''' reach the host. The sender passed on is the command manager's sender, not this panel.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As CommandEventArgs) Handles UiCommandManager1.CommandClick

        ' Keys are compared as strings and the first matching Case wins; a key not listed here
        ' falls through the Select and raises no event.
        Select Case e.Command.Key.ToString
            Case mnuNavFirst.Key.ToString
                RaiseEvent btnFirstClick(sender, e)
            Case mnuNavBack.Key.ToString
                RaiseEvent btnBackClick(sender, e)
            Case mnuNavNext.Key.ToString
                RaiseEvent btnNextClick(sender, e)
            Case mnuNavLast.Key.ToString
                RaiseEvent btnLastClick(sender, e)
            Case mnuNew.Key.ToString
                RaiseEvent btnNewClick(sender, e)
            Case mnuSave.Key.ToString
                RaiseEvent btnSaveClick(sender, e)
            Case mnuPrint.Key.ToString
                RaiseEvent BtnPrintClick(sender, e)
            Case mnuDelete.Key.ToString
                RaiseEvent btnDeleteClick(sender, e)
            Case mnuMath.Key.ToString
                RaiseEvent btnMathClick(sender, e)
            Case mnuCancel.Key.ToString
                RaiseEvent BtnCancelClick(sender, e)
            ' Save and Close is dispatched here even though no Show property controls its
            ' visibility.
            Case mnuSaveClose.Key.ToString
                RaiseEvent BtnSaveCloseClick(sender, e)
            Case mnuOpenParent.Key.ToString
                ' Open Parent is the last key checked before the Select ends.
                RaiseEvent BtnOpenParentClick(sender, e)

        End Select
    End Sub
#End Region

End Class
