' Provides a command bar of record navigation and editing commands for data screens, built on a
' Janus command manager and its mnu items. The ACTShow properties let a hosting form hide groups
' of commands. UpdateNavBar enables or disables the navigation commands from a BindingSource's
' count and position and writes the position text. The CommandClick handler turns each clicked
' command into one of the public events. Nothing here listens to the BindingSource, so a host that
' moves it in response to those events must call UpdateNavBar again for the buttons and text to
' follow the new row.
Partial Friend Class usrPanelNavBar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The events use this delegate rather than System.EventHandler; it has the same parameters, so
    ''' any handler written for (Object, EventArgs) can subscribe.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Each event is raised only from the CommandClick handler below, which passes on the command
    ''' manager's sender and the Janus CommandEventArgs as plain EventArgs.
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

#Region "Properties"

    ''' <summary>
    ''' Shared, so one flag serves every nav bar in the process: a value set from one screen is seen
    ''' by all others. This class touches it only through the isDirty property.
    ''' </summary>
    Friend Shared _Isdirty As Boolean

#End Region


    ''' <summary>
    ''' The attributes list this property under Custom in the designer's property grid. Setting it
    ''' shows or hides all five navigation items together, including the position text.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Custom"), _
        System.ComponentModel.BrowsableAttribute(True), _
        System.ComponentModel.DescriptionAttribute("Show/Hide the [Navigation] buttons")> _
    Property ACTShowNavigationButton() As Boolean
        Get
            Return _ACTShowNavigationButton
        End Get
        Set(ByVal value As Boolean)
            ' The field is stored first, so the getter reports the last requested value, not what
            ' the menu items currently show.
            _ACTShowNavigationButton = value
            If value = True Then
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
    ''' Defaults to True, but the initializer changes no menu item; only the setter does.
    ''' </summary>
    Private _ACTShowNavigationButton As Boolean = True

    <System.ComponentModel.CategoryAttribute("Custom"), _
            System.ComponentModel.BrowsableAttribute(True), _
            System.ComponentModel.DescriptionAttribute("Show/Hide the [Delete] buttons")> _
        Property ACTShowDeleteButton() As Boolean
        Get
            Return _ACTShowDeleteButton
        End Get
        Set(ByVal value As Boolean)
            ' Only the Delete item changes. The navigation and other buttons keep their own
            ' visibility.
            _ACTShowDeleteButton = value
            If value = True Then
                Me.mnuDelete.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuDelete.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property
    Private _ACTShowDeleteButton As Boolean = True

    <System.ComponentModel.CategoryAttribute("Custom"), _
                System.ComponentModel.BrowsableAttribute(True), _
                System.ComponentModel.DescriptionAttribute("Show/Hide the [Parent] buttons")> _
            Property ACTShowOpenParentButton() As Boolean
        Get
            Return _ACTShowOpenParentButton
        End Get
        Set(ByVal value As Boolean)
            _ACTShowOpenParentButton = value
            If value = True Then
                Me.mnuOpenParent.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuOpenParent.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property
    Private _ACTShowOpenParentButton As Boolean = True


	<System.ComponentModel.CategoryAttribute("Custom"), _
   System.ComponentModel.BrowsableAttribute(True), _
   System.ComponentModel.DescriptionAttribute("Show/Hide the [Math] buttons")> _
  Property ACTShowMathButton() As Boolean
		Get
			Return _ACTShowMathButton
		End Get
		Set(ByVal value As Boolean)
			_ACTShowMathButton = value
			If value = True Then
				Me.mnuMath.Visible = Janus.Windows.UI.InheritableBoolean.True
			Else
				Me.mnuMath.Visible = Janus.Windows.UI.InheritableBoolean.False
			End If
		End Set
	End Property
	Private _ACTShowMathButton As Boolean = True


	<System.ComponentModel.CategoryAttribute("Custom"), _
  System.ComponentModel.BrowsableAttribute(True), _
  System.ComponentModel.DescriptionAttribute("Show/Hide the [Print] buttons")> _
 Property ACTShowPrintButton() As Boolean
		Get
			Return _ACTShowPrintButton
		End Get
		Set(ByVal value As Boolean)
			_ACTShowPrintButton = value
			If value = True Then
				Me.mnuPrint.Visible = Janus.Windows.UI.InheritableBoolean.True
			Else
				Me.mnuPrint.Visible = Janus.Windows.UI.InheritableBoolean.False
			End If
		End Set
	End Property
	Private _ACTShowPrintButton As Boolean = True


	<System.ComponentModel.CategoryAttribute("Custom"), _
 System.ComponentModel.BrowsableAttribute(True), _
 System.ComponentModel.DescriptionAttribute("Show/Hide the [Save] buttons")> _
Property ACTShowSaveButton() As Boolean
		Get
			Return _ACTShowSaveButton
		End Get
		Set(ByVal value As Boolean)
			_ACTShowSaveButton = value
			If value = True Then
				Me.mnuSave.Visible = Janus.Windows.UI.InheritableBoolean.True
			Else
				Me.mnuSave.Visible = Janus.Windows.UI.InheritableBoolean.False
			End If
		End Set
	End Property
	Private _ACTShowSaveButton As Boolean = True


	<System.ComponentModel.CategoryAttribute("Custom"), _
System.ComponentModel.BrowsableAttribute(True), _
System.ComponentModel.DescriptionAttribute("Show/Hide the [New] buttons")> _
Property ACTShowNewButton() As Boolean
		Get
			Return _ACTShowNewButton
		End Get
		Set(ByVal value As Boolean)
			_ACTShowNewButton = value
			If value = True Then
				Me.mnuNew.Visible = Janus.Windows.UI.InheritableBoolean.True
			Else
				Me.mnuNew.Visible = Janus.Windows.UI.InheritableBoolean.False
			End If
		End Set
	End Property
	Private _ACTShowNewButton As Boolean = True

	<System.ComponentModel.CategoryAttribute("Custom"), _
System.ComponentModel.BrowsableAttribute(True), _
System.ComponentModel.DescriptionAttribute("Show/Hide the [Cancel] buttons")> _
Property ACTShowCancelButton() As Boolean
		Get
			Return _ACTShowCancelButton
		End Get
		Set(ByVal value As Boolean)
			_ACTShowCancelButton = value
			If value = True Then
				Me.mnuCancel.Visible = Janus.Windows.UI.InheritableBoolean.True
			Else
				Me.mnuCancel.Visible = Janus.Windows.UI.InheritableBoolean.False
			End If
		End Set
	End Property
	Private _ACTShowCancelButton As Boolean = True




	''' <summary>
	''' Builds the control's components. The menu items used by the property setters, OnPaint and
	''' UpdateNavBar are only touched after this call.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)
		' While the control is on a design surface, every listed command is painted disabled. At
		' run time, painting leaves Enabled states to UpdateNavBar.
		If Me.DesignMode Then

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
	''' Reads and writes the shared _Isdirty field, so it needs no instance and returns the last
	''' value set by any screen.
	''' </summary>
	Public Shared Property isDirty() As Boolean
		Set(ByVal value As Boolean)
			_Isdirty = value
		End Set
		Get
			Return _Isdirty
		End Get
	End Property


    ''' <summary>
    ''' The navigation buttons are switched off first, and only the branches below turn them back
    ''' on. New is always enabled; a screen without New hides it through ACTShowNewButton.
    ''' </summary>
    Public Sub UpdateNavBar(ByVal bs As System.Windows.Forms.BindingSource)
        Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.False
        ' The position text stays enabled even when there are no rows to move between.
        Me.mnuNavPositionText.Enabled = Janus.Windows.UI.InheritableBoolean.True
        Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuNew.Enabled = Janus.Windows.UI.InheritableBoolean.True

        ' Any exception while reading the BindingSource is logged under this method's name and
        ' then swallowed. The buttons are left in whatever state was reached before it.
        Try
            ' With Nothing, only the defaults above apply: navigation off, New on, and the
            ' position text left unchanged.
            If Not bs Is Nothing Then
                ' Zero or one row leaves nothing to move to, so all four navigation buttons stay
                ' off.
                If bs.Count <= 1 Then
                    Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Else
                    ' Example with 5 rows at Position 0: First and Back stay off, and Next and
                    ' Last turn on.
                    If bs.Position = 0 Then
                        Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        ' Position is zero-based, so Position 4 with Count 5 is the last row:
                        ' First and Back turn on, and Next and Last turn off. Any position in
                        ' between, such as 2 of 5, gets all four on.
                        If bs.Position + 1 = bs.Count Then
                            Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        Else
                            Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        End If
                    End If
                End If
                ' The text is shown one-based, so Position 2 in 5 rows reads "3 of 5". It is
                ' written for every source that is not Nothing, including the zero- and one-row
                ' cases.
                Me.mnuNavPositionText.Text = (bs.Position + 1).ToString + " of " + bs.Count.ToString
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrpanelNavBar:UpdateNavBar")
        End Try
    End Sub

    ''' <summary>
    ''' Matches the clicked command by comparing its Key text with each menu item's Key. The first
    ''' match raises that item's event, and a command whose key matches none raises nothing. Visible
    ''' and Enabled are not rechecked here.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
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
            Case mnuSaveClose.Key.ToString
                RaiseEvent BtnSaveCloseClick(sender, e)
            Case mnuOpenParent.Key.ToString
                RaiseEvent BtnOpenParentClick(sender, e)
        End Select
    End Sub

End Class
