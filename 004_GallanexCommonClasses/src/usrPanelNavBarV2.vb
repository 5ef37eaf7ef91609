' Provides a docking toolbar for record forms that wraps a Janus command bar. Each command click
' goes through one handler, which matches the command key and raises a matching event, so the host
' form subscribes to events instead of wiring each button. The ACTShow* properties store a flag
' and show or hide the matching commands. The host calls UpdateNavBar whenever the bound record
' changes: it enables the navigation commands to fit the BindingSource position, writes the "n of
' m" text and stores the preference folder. When given a layout file name, it also refills the
' layout drop-down from the *.dly files in that folder, and picking an entry raises
' LayoutDropDownChanged. LoadColumnDropDown reads the folder that UpdateNavBar stored, so
' UpdateNavBar must run before it.
Imports System.IO
Imports Gallanex.Common.Utilities

''' <summary>
''' Gives the control the standard ToolBar icon in the designer toolbox.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ToolBar))> _
Public Class usrPanelNavBarV2
    '' This is the collection of delegates used
    '' to communicate with the main form when 
    '' things are clicked.  

    '' This allows the rules to be set in one place
    '' instead of littering the form with either button 
    '' code or double-click code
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

    Public Event BtnSpellClick As EventHandler
    Public Event BtnQuickPrintClick As EventHandler

    Public Event BtnPrintClick As EventHandler
    Public Event BtnDesignerClick As EventHandler
    ' The edit forms handle these three; the bar raises them for commands keyed mnuActivity, mnuNote
    ' and mnuHistory (added to the bar by customizing it; the designed bar has none).
    Public Event BtnActivityClick As EventHandler
    Public Event BtnNoteClick As EventHandler
    Public Event BtnHistoryClick As EventHandler
    ''' <summary>
    ''' Carries the bare file name with its extension, for example "Orders.dly", not the full path,
    ''' so the handler has to combine it with the preference folder itself.
    ''' </summary>
    Public Event LayoutDropDownChanged As LayoutFileNameHandler
    ''' <summary>
    ''' Inside this class, this nested delegate takes the place of System.EventHandler, so each
    ''' event declared As EventHandler above uses this type.
    ''' </summary>
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub LayoutFileNameHandler(ByVal LayoutFileName As String)
    ''' <summary>
    ''' Shared, so every instance of the bar in the process reads and writes one flag; this class
    ''' only exposes it through isDirty and never acts on it.
    ''' </summary>
    Friend Shared _Isdirty As Boolean

    ''' <summary>
    ''' Each of these defaults matches the DefaultValue(True) on its property, so the designer
    ''' writes a setting only when it is False; the setter then hides the matching command.
    ''' </summary>
    Private _ACTShowNavigationButton As Boolean = True
    Private _ACTShowDeleteButton As Boolean = True
    Private _ACTShowMathButton As Boolean = True
    Private _ACTShowSpellButton As Boolean = True
    Private _ACTShowQuickPrintButton As Boolean = True
    Private _ACTShowPrintButton As Boolean = True
    Private _ACTShowSaveButton As Boolean = True
    Private _ACTShowNewButton As Boolean = True
    Private _ACTShowCancelButton As Boolean = True
    Private _ACTShowOpenParentButton As Boolean = True
    Private _ACTShowDesignerButton As Boolean = True
    ''' <summary>
    ''' Set by UpdateNavBar and read by LoadColumnDropDown when it lists layout files; until
    ''' UpdateNavBar runs it is Nothing.
    ''' </summary>
    Private PreferenceFolderShared As String
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Navigation] buttons")> _
    Public Property ACTShowNavigationButton() As Boolean
        Get
            Return Me._ACTShowNavigationButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowNavigationButton = value
            ' The position text is shown and hidden together with the four arrows, so hiding
            ' navigation removes the "n of m" label as well.
            If value = True Then
                Me.mnuNavFirst.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavBack.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavPositionText.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavNext.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuNavLast.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuNavFirst.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuNavBack.Visible = Janus.Windows.UI.InheritableBoolean.[False]
                Me.mnuNavPositionText.Visible = Janus.Windows.UI.InheritableBoolean.[False]
                Me.mnuNavNext.Visible = Janus.Windows.UI.InheritableBoolean.[False]
                Me.mnuNavLast.Visible = Janus.Windows.UI.InheritableBoolean.[False]
            End If
        End Set

    End Property
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Delete] buttons")> _
    Public Property ACTShowDeleteButton() As Boolean
        Get
            Return Me._ACTShowDeleteButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowDeleteButton = value
            If value = True Then
                Me.mnuDelete.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuDelete.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Parent] buttons")> _
    Public Property ACTShowOpenParentButton() As Boolean
        Get
            Return Me._ACTShowOpenParentButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowOpenParentButton = value
            If value = True Then
                Me.mnuOpenParent.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuOpenParent.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Designer] button")> _
    Public Property ACTShowDesignerButton() As Boolean
        Get
            Return Me._ACTShowDesignerButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowDesignerButton = value
            If value = True Then
                Me.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Math] buttons")> _
    Public Property ACTShowMathButton() As Boolean
        Get
            Return Me._ACTShowMathButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowMathButton = value
            If value = True Then
                Me.mnuMath.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuMath.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    ''' <summary>
    ''' Toggles mnuSpell, the command whose click raises BtnSpellClick.
    ''' </summary>
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [SPell] buttons")> _
    Public Property ACTShowSpelllButton() As Boolean
        Get
            Return Me._ACTShowSpellButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowSpellButton = value
            If value = True Then
                Me.mnuSpell.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuSpell.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    ''' <summary>
    ''' Toggles mnuPrint, the command whose click raises BtnPrintClick.
    ''' </summary>
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Template] buttons")> _
    Public Property ACTShowPrintButton() As Boolean
        Get
            Return Me._ACTShowPrintButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowPrintButton = value
            If value = True Then
                Me.mnuPrint.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuPrint.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    ''' <summary>
    ''' Toggles mnuQuickPrint, the command whose click raises BtnQuickPrintClick.
    ''' </summary>
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Description("Show/Hide the [Quick Print] buttons")> _
    Public Property ACTShowQuickPrintPrintButton() As Boolean
        Get
            Return Me._ACTShowQuickPrintButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowQuickPrintButton = value
            If value = True Then
                Me.mnuQuickPrint.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuQuickPrint.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    <System.ComponentModel.Category("Custom")> _
   <System.ComponentModel.DefaultValue(True)> _
   <System.ComponentModel.Browsable(True), _
   System.ComponentModel.Description("Show/Hide the [Save] buttons")> _
   Public Property ACTShowSaveButton() As Boolean
        Get
            Return Me._ACTShowSaveButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowSaveButton = value
            If value = True Then
                Me.mnuSave.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuSave.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    <System.ComponentModel.Category("Custom")> _
  <System.ComponentModel.DefaultValue(True)> _
  <System.ComponentModel.Browsable(True), _
  System.ComponentModel.Description("Show/Hide the [New] buttons")> _
  Public Property ACTShowNewButton() As Boolean
        Get
            Return Me._ACTShowNewButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowNewButton = value
            If value = True Then
                Me.mnuNew.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuNew.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property
    <System.ComponentModel.Category("Custom")> _
   <System.ComponentModel.DefaultValue(True)> _
   <System.ComponentModel.Browsable(True), _
   System.ComponentModel.Description("Show/Hide the [Cancel] buttons")> _
   Public Property ACTShowCancelButton() As Boolean
        Get
            Return Me._ACTShowCancelButton
        End Get
        Set(ByVal value As Boolean)
            Me._ACTShowCancelButton = value
            If value = True Then
                Me.mnuCancel.Visible = Janus.Windows.UI.InheritableBoolean.True

            Else
                Me.mnuCancel.Visible = Janus.Windows.UI.InheritableBoolean.[False]

            End If
        End Set

    End Property

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the commands that the property
    ''' setters and OnPaint touch; docking to the top then pins the bar across the host form.
    ''' </summary>
    Public Sub New()

        Me.InitializeComponent()
        Me.Dock = DockStyle.Top
    End Sub
    ''' <summary>
    ''' On every design-time paint, the sixteen commands listed here are greyed out; the layout
    ''' drop-down is not. At run time DesignMode is False, so this leaves enabled states to
    ''' UpdateNavBar.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        MyBase.OnPaint(e)
        If Me.DesignMode Then
            Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuNavPositionText.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuNew.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuSave.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuSpell.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuQuickPrint.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuPrint.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuDelete.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuMath.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuCancel.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuSaveClose.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
            Me.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        End If

    End Sub
    ''' <summary>
    ''' Shared wrapper over _Isdirty, so the flag can be read or set without an instance of the bar.
    ''' </summary>
    Public Shared Property isDirty() As Boolean
        Get
            Return usrPanelNavBarV2._Isdirty
        End Get
        Set(ByVal value As Boolean)
            usrPanelNavBarV2._Isdirty = value
        End Set
    End Property
  
    ''' <summary>
    ''' The parameter has the same name as the field, so Me.PreferenceFolderShared is the field.
    ''' Worked example with 15 rows: at position 0, First and Back are off, Next and Last are on,
    ''' and the text reads "1 of 15". At position 14, 14 + 1 equals 15, so Next and Last are off and
    ''' the text reads "15 of 15". Anywhere between, all four are on.
    ''' </summary>
    Public Sub UpdateNavBar(ByVal bs As BindingSource, ByVal PreferenceFolderShared As String, ByVal CurrentLayoutFileName As String)
        ' Layout is suspended so the many property changes redraw once; every exception is caught
        ' below, so ResumeLayout is always reached.
        Me.SuspendLayout()
        ' Stored before the Try and whether or not bs is Nothing, so a later LoadColumnDropDown
        ' call still has a folder to list.
        Me.PreferenceFolderShared = PreferenceFolderShared
        Try
            ' e.g. 1 of 15 
            If bs IsNot Nothing Then
                ' A single record or an empty source has nowhere to move, so all four buttons are off.
                If bs.Count <= 1 Then
                    Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
                    Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.[False]

                    Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
                    Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.[False]

                Else
                    If bs.Position = 0 Then
                        ' we are already at the first row so disable
                        Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
                        Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.[False]

                        Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
                        Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
                    Else
                        ' An empty source never gets here, because the Count check above
                        ' handles it.
                        If (bs.Position + 1) = bs.Count Then
                            ' we are already at the last row so disable
                            Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
                            Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.[True]

                            Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
                            Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
                        Else
                            ' we are mid-way through the records so turn everything on. 
                            Me.mnuNavFirst.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
                            Me.mnuNavBack.Enabled = Janus.Windows.UI.InheritableBoolean.[True]

                            Me.mnuNavNext.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
                            Me.mnuNavLast.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
                        End If
                    End If
                End If
                ' For an empty BindingSource, Position is -1, so the text reads "0 of 0".
                Me.mnuNavPositionText.Text = (bs.Position + 1).ToString & " of " & bs.Count.ToString
            End If
            ' VB treats Nothing as equal to String.Empty here, so a Nothing file name also takes
            ' the Else branch.
            If CurrentLayoutFileName <> String.Empty Then
                LoadColumnDropDown(CurrentLayoutFileName)
            Else
                ' Default makes the drop-down inherit visibility from its bar rather than hiding
                ' it outright, and no file listing is done.
                Me.mnuLayoutDropDown.Visible = Janus.Windows.UI.InheritableBoolean.Default
            End If
        Catch ex As Exception
            ' A failure partway through can leave only some navigation commands updated; the error
            ' is logged and not rethrown.
            LogError.Write(ex, "usrPanelNavBarV2:UpdateNavBar")
        End Try

        Me.ResumeLayout()
    End Sub
   
    ''' <summary>
    ''' Raises exactly one event for a matched key. Commands with other keys, such as the layout
    ''' drop-down, raise nothing. The sender passed on is the command manager, and e is the Janus
    ''' CommandEventArgs, so a handler can cast it back to read the command.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        ' Taking focus moves it off the editor that had it, so that editor's Validating and
        ' Validated events run before the host handles the command.
        Me.Focus()
        ' Keys are compared as strings, and the first matching Case wins.
        Select Case e.Command.Key.ToString
            Case Me.mnuNavFirst.Key.ToString
                RaiseEvent btnFirstClick(sender, e)
            Case Me.mnuNavBack.Key.ToString
                RaiseEvent btnBackClick(sender, e)
            Case Me.mnuNavNext.Key.ToString
                RaiseEvent btnNextClick(sender, e)
            Case Me.mnuNavLast.Key.ToString
                RaiseEvent btnLastClick(sender, e)
            Case Me.mnuNew.Key.ToString
                RaiseEvent btnNewClick(sender, e)
            Case Me.mnuSave.Key.ToString
                RaiseEvent btnSaveClick(sender, e)
            Case Me.mnuSpell.Key.ToString
                RaiseEvent BtnSpellClick(sender, e)
            Case Me.mnuQuickPrint.Key.ToString
                RaiseEvent BtnQuickPrintClick(sender, e)
            Case Me.mnuPrint.Key.ToString
                RaiseEvent BtnPrintClick(sender, e)
            Case Me.mnuDelete.Key.ToString
                RaiseEvent btnDeleteClick(sender, e)
            Case Me.mnuMath.Key.ToString
                RaiseEvent btnMathClick(sender, e)
            Case Me.mnuCancel.Key.ToString
                RaiseEvent BtnCancelClick(sender, e)
            Case Me.mnuSaveClose.Key.ToString
                RaiseEvent BtnSaveCloseClick(sender, e)
            Case Me.mnuOpenParent.Key.ToString
                RaiseEvent BtnOpenParentClick(sender, e)
            Case Me.mnuDesigner.Key.ToString
                RaiseEvent BtnDesignerClick(sender, e)
            Case "mnuActivity"
                RaiseEvent BtnActivityClick(sender, e)
            Case "mnuNote"
                RaiseEvent BtnNoteClick(sender, e)
            Case "mnuHistory"
                RaiseEvent BtnHistoryClick(sender, e)
        End Select
    End Sub
    ''' <summary>
    ''' Can be called again and again: each call detaches the selection handler, rebuilds the list,
    ''' chooses an entry and reattaches the handler. Listing needs PreferenceFolderShared to be set;
    ''' with no folder, DirectoryInfo throws and the outer Catch logs it.
    ''' </summary>
    Public Sub LoadColumnDropDown(ByVal CurrentLayoutFileName As String)
        'user drop down box to select column layout for Display Grid. 
        Try
            ' The handler is detached first so that clearing and reselecting items below does not
            ' raise LayoutDropDownChanged, and so that the AddHandler at the end never attaches it
            ' twice.
            If Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox() IsNot Nothing Then
                RemoveHandler Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndexChanged, AddressOf cboLayoutsGridEx_SelectedIndexChanged
            End If
            ' Without a combo box the method returns before touching any items, so the list stays
            ' as it was.
            If Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox Is Nothing Then
                Exit Sub
            End If
            ' Sets the same drop-down style on the toolbar's copy of the command's control, which
            ' is a separate object from the combo box reached through the command manager.
            If Me.UiToolbarv5.Commands.Item(mnuLayoutDropDown.Key).Control IsNot Nothing Then
                CType(Me.UiToolbarv5.Commands.Item(mnuLayoutDropDown.Key).Control, Janus.Windows.EditControls.UIComboBox).ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
            End If


            ' Starts from the current selection, so if the current layout file is not among the
            ' files found, the old index is kept and then clamped below.
            Dim mySelected As Integer = 0
            If Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox IsNot Nothing Then
                Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.DisplayMember = "Text"
                Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.ValueMember = "Value"
                Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.DataMember = "Value"
                mySelected = Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex
                Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.Items.Clear()
            End If

            ' Lists only files directly in the folder, in the order GetFiles returns them. An
            ' item's Value is the bare file name, and its Text is the name without the extension.
            For Each f As FileInfo In New DirectoryInfo(Me.PreferenceFolderShared).GetFiles("*.dly")
                Try
                    Dim myItem As New Janus.Windows.EditControls.UIComboBoxItem
                    myItem.Image = imgMenu.Images("tb_DataForm.png")
                    myItem.Value = f.Name
                    myItem.Text = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(f.FullName)
                    Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.Items.Add(myItem)
                    ' Compares full paths without regard to case, so CurrentLayoutFileName must be
                    ' a full path to match. For example, with A.dly then B.dly listed and the full
                    ' path of B.dly passed in, mySelected becomes 1.
                    If f.FullName.ToUpper = CurrentLayoutFileName.ToUpper() Then
                        mySelected = Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                    End If
                Catch ex As Exception
                    '' Do Nothing - might be a duplicate. Simply add them all and move on.
                End Try
            Next
            ' Clamps an index from the old list. If 5 was selected and only 3 files remain, index
            ' 2 is chosen. With no files, Count - 1 is -1, which leaves nothing selected.
            If mySelected >= Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count Then
                Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
            Else
                Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = mySelected
            End If
            ' Lets the user type in the drop-down as well as pick from it, and marks the command
            ' as an editable control.
            Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
            Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).IsEditableControl = Janus.Windows.UI.InheritableBoolean.True
            ' Reattached only after the selection is set, so the programmatic selection above
            ' raised no LayoutDropDownChanged; only later user changes do.
            AddHandler Me.UiCommandManager1.Commands.Item(mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndexChanged, AddressOf cboLayoutsGridEx_SelectedIndexChanged
        Catch ex As Exception
            LogError.Write(ex, "LoadColumnDropDown")
        End Try


    End Sub
    ''' <summary>
    ''' A null selection, as when SelectedIndex is -1, raises nothing.
    ''' </summary>
    Private Sub cboLayoutsGridEx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mnuLayoutDropDown.GetUIComboBox.SelectedItem Is Nothing Then
            Exit Sub
        End If
        ' Sends the item's Value, the bare file name stored in LoadColumnDropDown, not the display
        ' text.
        RaiseEvent LayoutDropDownChanged(mnuLayoutDropDown.GetUIComboBox.SelectedItem.Value.ToString)
    End Sub

 
End Class
