' Wraps a command bar in a user control that works as a record navigation and editing toolbar for
' a host form. Every command click arrives in one handler, which compares the clicked command's
' key with each menu item's key and re-raises the matching public event, so host forms attach
' their logic to these events rather than to the menu items. After each move or list change the
' host calls UpdateNavBar with its BindingSource to set which navigation items are enabled and to
' refresh the position text. The ACTShow properties toggle item visibility, and a shared flag
' holds one dirty state for all instances.
Imports Janus.Windows.UI
Imports Gallanex.Common.Utilities

Partial Friend Class usrPanelNavBar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Has the same (Object, EventArgs) shape as System.EventHandler, so any handler written for
    ''' that signature can be attached to the events below.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Shared, so one flag is common to every instance of the bar, and a value set through one bar
    ''' is read by all the others.
    ''' </summary>
    Friend Shared _Isdirty As Boolean
    ''' <summary>
    ''' Each event is raised only from the CommandClick handler, which passes the command manager's
    ''' sender and the command arguments on unchanged.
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
    ''' <summary>
    ''' The getters return these stored values, not the items' current Visible state, so the two can
    ''' differ if an item's visibility is changed elsewhere.
    ''' </summary>
    Dim _ACTShowNavigationButton As Boolean = True
    Dim _ACTShowDeleteButton As Boolean = True
    Dim _ACTShowMathButton As Boolean = True
    Dim _ACTShowPrintButton As Boolean = True
    Dim _ACTShowSaveButton As Boolean = True
    Dim _ACTShowNewButton As Boolean = True
    Dim _ACTShowCancelButton As Boolean = True
    Dim _ACTShowOpenParentButton As Boolean = True

    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [Navigation] buttons")> _
    Public Property ACTShowNavigationButton() As Boolean
        Get
            ACTShowNavigationButton = _ACTShowNavigationButton
        End Get
        Set(ByVal Value As Boolean)
            _ACTShowNavigationButton = Value
            ' The five navigation items, position text included, are switched as one group so the
            ' bar never shows partial navigation; True maps to InheritableBoolean.True and False
            ' to InheritableBoolean.False, never to the inherit value.
            If Value = True Then
                Me.mnuNavFirst.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavBack.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavPositionText.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavNext.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavLast.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuNavFirst.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuNavBack.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuNavPositionText.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuNavNext.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuNavLast.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same store-then-toggle pattern as the navigation property, for one item; the Category and
    ''' Description attributes list it under Custom in the designer's property grid.
    ''' </summary>
    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [Delete] buttons")> _
    Public Property ACTShowDeleteButton() As Boolean
        Get
            ACTShowDeleteButton = _ACTShowDeleteButton
        End Get
        Set(ByVal Value As Boolean)
            _ACTShowDeleteButton = Value
            If Value = True Then
                Me.mnuDelete.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuDelete.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [Parent] buttons")> _
    Public Property ACTShowOpenParentButton() As Boolean
        Get
            ACTShowOpenParentButton = _ACTShowOpenParentButton
        End Get

        Set(ByVal Value As Boolean)
            ' The field is written before the item, so the getter already returns the new value
            ' even if setting Visible fails.
            _ACTShowOpenParentButton = Value
            If Value = True Then
                Me.mnuOpenParent.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuOpenParent.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [Math] buttons")> _
    Public Property ACTShowMathButton() As Boolean
        Get
            ACTShowMathButton = _ACTShowMathButton
        End Get
        Set(ByVal Value As Boolean)
            _ACTShowMathButton = Value
            If Value = True Then
                Me.mnuMath.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuMath.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [Print] buttons")> _
    Public Property ACTShowPrintButton() As Boolean
        Get
            ACTShowPrintButton = _ACTShowPrintButton
        End Get
        Set(ByVal Value As Boolean)
            _ACTShowPrintButton = Value
            If Value = True Then
                Me.mnuPrint.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuPrint.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [Save] buttons")> _
    Public Property ACTShowSaveButton() As Boolean
        Get
            ACTShowSaveButton = _ACTShowSaveButton
        End Get
        Set(ByVal Value As Boolean)
            _ACTShowSaveButton = Value
            If Value = True Then
                Me.mnuSave.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuSave.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [New] buttons")> _
    Public Property ACTShowNewButton() As Boolean
        Get
            ACTShowNewButton = _ACTShowNewButton
        End Get
        Set(ByVal Value As Boolean)
            _ACTShowNewButton = Value
            If Value = True Then
                Me.mnuNew.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuNew.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Show/Hide the [Cancel] buttons")> _
    Public Property ACTShowCancelButton() As Boolean
        Get
            ACTShowCancelButton = _ACTShowCancelButton
        End Get
        Set(ByVal Value As Boolean)
            _ACTShowCancelButton = Value
            If Value = True Then
                Me.mnuCancel.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuCancel.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' In the designer every listed item is drawn disabled, so the preview shows the state the bar
    ''' has before data is bound. Because this runs on each paint, an Enabled value changed in the
    ''' designer is overwritten at the next repaint. At run time painting leaves Enabled alone and
    ''' UpdateNavBar decides it.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Me.DesignMode() Then
            Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuNavPositionText.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuNew.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuSave.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuPrint.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuMath.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuCancel.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuSaveClose.Enabled = Janus.Windows.UI.InheritableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Shared property over _Isdirty, usable as usrPanelNavBar.isDirty without an instance.
    ''' </summary>
    Public Shared Property isDirty() As Boolean
        Get
            isDirty = _Isdirty
        End Get
        Set(ByVal Value As Boolean)
            _Isdirty = Value
        End Set
    End Property

    ''' <summary>
    ''' First resets the navigation items and New to disabled, then enables them from the source's
    ''' zero-based position. Example with Count 5: Position 0 enables Next and Last; Position 4 (4 +
    ''' 1 = 5) enables First and Back; Position 2 enables all four. A Nothing source leaves every
    ''' item disabled and the position text enabled but unchanged.
    ''' </summary>
    Public Sub UpdateNavBar(ByVal bs As BindingSource)
        Me.mnuNavBack.Enabled = InheritableBoolean.False
        Me.mnuNavFirst.Enabled = InheritableBoolean.False
        Me.mnuNavPositionText.Enabled = InheritableBoolean.True
        Me.mnuNavNext.Enabled = InheritableBoolean.False
        Me.mnuNavLast.Enabled = InheritableBoolean.False
        ' Nothing later in this method re-enables New, so it stays disabled after every call until
        ' other code turns it on.
        Me.mnuNew.Enabled = InheritableBoolean.False
        Try
            If Not bs Is Nothing Then
                ' With a single record or none there is nowhere to move, so all four nav
                ' buttons stay off.
                If bs.Count <= 1 Then
                    Me.mnuNavBack.Enabled = InheritableBoolean.False
                    Me.mnuNavFirst.Enabled = InheritableBoolean.False
                    Me.mnuNavNext.Enabled = InheritableBoolean.False
                    Me.mnuNavLast.Enabled = InheritableBoolean.False
                ElseIf bs.Position = 0 Then
                    Me.mnuNavFirst.Enabled = InheritableBoolean.False
                    Me.mnuNavBack.Enabled = InheritableBoolean.False
                    Me.mnuNavNext.Enabled = InheritableBoolean.True
                    Me.mnuNavLast.Enabled = InheritableBoolean.True
                ElseIf bs.Position + 1 = bs.Count Then
                    Me.mnuNavFirst.Enabled = InheritableBoolean.True
                    Me.mnuNavBack.Enabled = InheritableBoolean.True
                    Me.mnuNavNext.Enabled = InheritableBoolean.False
                    Me.mnuNavLast.Enabled = InheritableBoolean.False
                Else
                    Me.mnuNavFirst.Enabled = InheritableBoolean.True
                    Me.mnuNavBack.Enabled = InheritableBoolean.True
                    Me.mnuNavNext.Enabled = InheritableBoolean.True
                    Me.mnuNavLast.Enabled = InheritableBoolean.True
                End If
                ' Position is shown one-based, so Position 0 with Count 5 reads "1 of 5". Because
                ' an empty source reports Position -1 and never reaches the branches above, it
                ' reads "0 of 0".
                Me.mnuNavPositionText.Text = (bs.Position + 1).ToString & " of " & bs.Count.ToString
            End If
        Catch ex As Exception
            ' Errors are logged with a location tag and not rethrown, so a failing source cannot
            ' break the caller; any item states set before the failure stay as they are.
            LogError.Write(ex, "usrpanelNavBar:UpdateNavBar")
        End Try
    End Sub

    ''' <summary>
    ''' Matches commands by key string rather than by object, checking each item's key in turn. The
    ''' first match raises its event, and a key that matches no item raises nothing.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim ctrlName As String = e.Command.Key.ToString()

        If ctrlName = mnuNavFirst.Key.ToString Then
            ' The CommandEventArgs passes through as e, so a handler can cast it back to reach the
            ' clicked command.
            RaiseEvent btnFirstClick(sender, e)
        ElseIf ctrlName = mnuNavBack.Key.ToString Then
            RaiseEvent btnBackClick(sender, e)
        ElseIf ctrlName = mnuNavNext.Key.ToString Then
            RaiseEvent btnNextClick(sender, e)
        ElseIf ctrlName = mnuNavLast.Key.ToString Then
            RaiseEvent btnLastClick(sender, e)
        ElseIf ctrlName = mnuNew.Key.ToString Then
            RaiseEvent btnNewClick(sender, e)
        ElseIf ctrlName = mnuSave.Key.ToString Then
            RaiseEvent btnSaveClick(sender, e)
        ElseIf ctrlName = mnuPrint.Key.ToString Then
            RaiseEvent BtnPrintClick(sender, e)
        ElseIf ctrlName = mnuDelete.Key.ToString Then
            RaiseEvent btnDeleteClick(sender, e)
        ElseIf ctrlName = mnuMath.Key.ToString Then
            RaiseEvent btnMathClick(sender, e)
        ElseIf ctrlName = mnuCancel.Key.ToString Then
            RaiseEvent BtnCancelClick(sender, e)
        ElseIf ctrlName = mnuSaveClose.Key.ToString Then
            RaiseEvent BtnSaveCloseClick(sender, e)
        ElseIf ctrlName = mnuOpenParent.Key.ToString Then
            RaiseEvent BtnOpenParentClick(sender, e)
        End If
    End Sub
End Class
