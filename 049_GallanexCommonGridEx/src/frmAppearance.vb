' Provides a dialog that edits the look and behaviour of a Janus GridEX grid while it is on
' screen. The constructor loads the enum-based combo boxes, and assigning Grid copies the grid's
' current settings into the controls. Only after that copy are most change handlers attached, so
' each later user edit is written straight to the grid. Nothing is buffered or rolled back, and
' the OK button just closes the form. The string properties expose checkbox states as
' "TRUE"/"FALSE" text plus a minutes value for callers to read or restore.
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Utilities

Public Class frmAppearance
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' The grid being edited. Every handler dereferences it, so Grid must be assigned before the
    ''' user can interact with the form.
    ''' </summary>
    Dim m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Only fills the enum combos here. No selection is made, so the Handles-bound combo events
    ''' have nothing to push before a grid exists.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        FillComboWithEnumValues(cboTotalRowPosition, GetType(Janus.Windows.GridEX.TotalRowPosition))
        FillComboWithEnumValues(cboEnterKey, GetType(Janus.Windows.GridEX.EnterKeyBehavior))
        FillComboWithEnumValues(cboScrollBars, GetType(Janus.Windows.GridEX.ScrollBars))
        FillComboWithEnumValues(cboGridlines, GetType(Janus.Windows.GridEX.GridLines))
        FillComboWithEnumValues(cboGridlineStyle, GetType(Janus.Windows.GridEX.GridLineStyle))
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Assigning a grid immediately reads its settings into the controls and wires the live-update
    ''' handlers.
    ''' </summary>
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            m_Grid = value
            ReadGridProperties()
        End Set
    End Property

    ''' <summary>
    ''' These string properties use the getter's upper-cased Boolean text, "TRUE" or "FALSE", as
    ''' their format. The setters check only for "TRUE", so a get-then-set round trip is stable, and
    ''' any other value, including Nothing, unchecks the box.
    ''' </summary>
    Public Property ClearListBeforeRefresh() As String
        Get
            Return chkClearRefresh.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkClearRefresh.Checked = True
            Else
                chkClearRefresh.Checked = False
            End If
        End Set
    End Property

    Public Property ShowGroupByheader() As String
        Get
            Return chkShowHeader.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkShowHeader.Checked = True
            Else
                chkShowHeader.Checked = False
            End If
        End Set
    End Property

    Public Property ShowTotalRow() As String
        Get
            Return chkTotalRow.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkTotalRow.Checked = True
            Else
                chkTotalRow.Checked = False
            End If
        End Set
    End Property

    Public Property ShowChart() As String
        Get
            Return chkShowChart.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkShowChart.Checked = True
            Else
                chkShowChart.Checked = False
            End If
        End Set
    End Property

    Public Property AutoRefresh() As String
        Get
            Return chkAutoRefresh.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkAutoRefresh.Checked = True
            Else
                chkAutoRefresh.Checked = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Round-trips the minutes as decimal text. For example, "15" sets the editor to 15, while text
    ''' CInt cannot convert raises an exception from the setter.
    ''' </summary>
    Public Property AutoRefreshMinutes() As String
        Get
            Return IntAutoRefreshMinutes.Value.ToString
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                IntAutoRefreshMinutes.Value = CInt(Value)
                ' The editor is enabled only if auto refresh is already checked. Setting
                ' AutoRefresh afterwards re-enables it only through chkAutoRefresh_CheckedChanged,
                ' which runs only when the checked state actually changes.
                IntAutoRefreshMinutes.Enabled = chkAutoRefresh.Checked
            Else
                ' An empty string means no stored value, so the minutes reset to 0 and the editor
                ' is locked regardless of the checkbox.
                IntAutoRefreshMinutes.Value = 0
                IntAutoRefreshMinutes.Enabled = False
            End If

        End Set
    End Property

    Public Property EditHyperLinksON() As String
        Get
            Return chkHyperLinkEditMode.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkHyperLinkEditMode.Checked = True
            Else
                chkHyperLinkEditMode.Checked = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the grid's group-by box visibility as text, and assigning a value has no
    ''' effect.
    ''' </summary>
    Public Property FilterModeStyle() As String
        Get
            Return m_Grid.GroupByBoxVisible
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
#End Region

#Region "Private methods"
    ''' <summary>
    ''' Copies grid settings into the controls, then subscribes the handlers that push control
    ''' changes back. Handlers declared with Handles (gridlines, gridline style, group totals,
    ''' colour, auto refresh) are already live, so they fire here and write the same value back to
    ''' the grid.
    ''' </summary>
    Private Sub ReadGridProperties()
        Try
            If Not m_Grid Is Nothing Then
                Me.UiColorButton1.SelectedColor = m_Grid.RowFormatStyle.BackColor

                If m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    Me.chkRowHeaders.Checked = True
                Else
                    Me.chkRowHeaders.Checked = False
                End If
                Me.chkAlternatingRows.Checked = m_Grid.AlternatingColors
                Me.chkRecordNavigator.Checked = m_Grid.RecordNavigator
                ' These three lines change the grid rather than read it, so opening the dialog
                ' always turns on blue tree lines and immediate editing on click.
                m_Grid.DelayEditionOnClick = False
                m_Grid.TreeLines = True
                m_Grid.TreeLineColor = Color.Blue

                ' A nonzero child table count counts as True. Only the first child table is
                ' consulted, and with no child tables the checkbox is disabled so its handler,
                ' which indexes ChildTables(0), cannot be triggered by the user.
                If m_Grid.RootTable.ChildTables.Count Then
                    If m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                        Me.UiChkShowChildHeaders.Checked = True
                    Else
                        Me.UiChkShowChildHeaders.Checked = False
                    End If
                Else
                    Me.UiChkShowChildHeaders.Enabled = False
                End If

                If m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    Me.UiChkShowParentHeaders.Checked = True
                Else
                    Me.UiChkShowParentHeaders.Checked = False
                End If

                If m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    Me.UiChkRepeatParentHeaders.Checked = True
                Else
                    Me.UiChkRepeatParentHeaders.Checked = False
                End If


                ' These display strings must match the Case labels in
                ' cboGroupTotals_SelectedIndexChanged exactly, or a selection will not reach the
                ' grid.
                Select Case m_Grid.GroupTotals
                    Case Janus.Windows.GridEX.GroupTotals.Always
                        Me.cboGroupTotals.Text = "Yes"
                    Case Janus.Windows.GridEX.GroupTotals.Never
                        Me.cboGroupTotals.Text = "No"
                    Case Janus.Windows.GridEX.GroupTotals.ExpandedGroup
                        Me.cboGroupTotals.Text = "Only expanded"
                End Select
                ' The combo items are boxed enum values, so assigning the grid's enum value
                ' selects the equal item by value.
                Me.cboGridlines.SelectedItem = m_Grid.GridLines
                Me.cboGridlineStyle.SelectedItem = m_Grid.GridLineStyle
                Me.cboScrollBars.SelectedItem = m_Grid.ScrollBars


                Dim AutoSize As Boolean
                AutoSize = m_Grid.ColumnAutoResize
                If Not AutoSize Then
                    Me.cboAutoSize.Text = "No - horizontal scroll ON"
                Else
                    Me.cboAutoSize.Text = "Yes - horizontal scroll OFF"
                End If
                Me.cboTotalRowPosition.SelectedItem = m_Grid.TotalRowPosition
                Me.cboEnterKey.SelectedItem = m_Grid.EnterKeyBehavior

                ' Subscribing after the controls are loaded keeps the loading itself from writing
                ' back to the grid. chkAllowRemoveColumns follows the same pattern, being set just
                ' before its handler is attached.
                AddHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                AddHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                AddHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged
                AddHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                chkAllowRemoveColumns.Checked = (m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True)
                AddHandler chkAllowRemoveColumns.CheckedChanged, AddressOf chkAllowRemoveColumns_CheckedChanged
                AddHandler UiChkRepeatParentHeaders.CheckedChanged, AddressOf UiChkRepeatParentHeaders_CheckedChanged
                AddHandler UiChkShowChildHeaders.CheckedChanged, AddressOf UiChkShowChildHeaders_CheckedChanged
                AddHandler UiChkShowParentHeaders.CheckedChanged, AddressOf UiChkShowParentHeaders_CheckedChanged
                AddHandler chkRecordNavigator.CheckedChanged, AddressOf chkRecordNavigator_CheckedChanged
                AddHandler chkAlternatingRows.CheckedChanged, AddressOf chkAlternatingRows_CheckedChanged
                AddHandler chkRowHeaders.CheckedChanged, AddressOf chkRowHeaders_CheckedChanged

            End If
        Catch ex As Exception
            ' Any failure while reading is logged and swallowed, leaving the remaining controls at
            ' whatever state they had reached.
            LogError.Write(ex, "ReadGridProperties")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a combo with every value of the given enum as boxed enum items, which display by name
    ''' and convert back with CInt.
    ''' </summary>
    Private Sub FillComboWithEnumValues(ByVal combo As ComboBox, ByVal enumType As System.Type)
        Dim s As System.Array = System.Enum.GetValues(enumType)
        ' VB array bounds are inclusive, so Length - 1 gives exactly Length slots. The copy to
        ' Object() is what AddRange accepts.
        Dim one(s.Length - 1) As Object
        s.CopyTo(one, 0)

        combo.Items.AddRange(one)
    End Sub
#End Region

#Region "Form Control Events"
    Private Sub chkRowHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkRowHeaders.Checked Then
            m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Sub chkAlternatingRows_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.AlternatingColors = chkAlternatingRows.Checked
    End Sub

    Private Sub chkRecordNavigator_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.RecordNavigator = chkRecordNavigator.Checked
    End Sub

    Private Sub cboEnterKey_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' CInt unboxes the selected enum to its underlying integer, and the assignment converts it
        ' back to the grid's enum type.
        m_Grid.EnterKeyBehavior = CInt(cboEnterKey.SelectedItem)
    End Sub

    Private Sub cboTotalRowPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.TotalRowPosition = CInt(cboTotalRowPosition.SelectedItem)
    End Sub

    Private Sub cboScrollBars_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The grid's value is read back after assignment, so the Select Case below acts on what
        ' the grid actually holds.
        m_Grid.ScrollBars = CInt(cboScrollBars.SelectedItem)
        ' The scroll bar choice also drives column auto resize: None and Vertical turn it on,
        ' while Horizontal, Both and Automatic turn it off. The Autosize combo's text is not updated
        ' to match.
        Select Case m_Grid.ScrollBars
            Case Janus.Windows.GridEX.ScrollBars.Horizontal
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.None
                SetAutoSize(True)
            Case Janus.Windows.GridEX.ScrollBars.Vertical
                SetAutoSize(True)
            Case Janus.Windows.GridEX.ScrollBars.Both
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.Automatic
                SetAutoSize(False)
        End Select
    End Sub

    ''' <summary>
    ''' Bound with Handles, unlike the combos wired in ReadGridProperties, so it also runs while
    ''' those settings are being loaded.
    ''' </summary>
    Private Sub cboGridlines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlines.SelectedIndexChanged
        m_Grid.GridLines = CInt(cboGridlines.SelectedItem)
    End Sub

    Private Sub cboGridlineStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlineStyle.SelectedIndexChanged
        m_Grid.GridLineStyle = CInt(Me.cboGridlineStyle.SelectedItem)
    End Sub

    ''' <summary>
    ''' Handles the OK button. SavePreferences returns True, so each click closes the form, and grid
    ''' changes already made stay in place.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If SavePreferences() Then
            Me.Close()
        End If
    End Sub

    Private Sub cboGroupTotals_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroupTotals.SelectedIndexChanged
        ' Matches on the combo's text through late binding. Text that matches none of the three
        ' labels leaves GroupTotals unchanged.
        Select Case sender.text
            Case "Yes"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
            Case "No"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.Never
            Case "Only expanded"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroup
        End Select
    End Sub

    Private Sub uiBtnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdvanced.Click
        Try
            ' The same grid instance is handed over, so edits made in the advanced dialog apply
            ' directly to the grid shown here.
            Dim formatStyles As New Gallanex.Common.Classes.frmFormatStylesAdvanced
            formatStyles.Grid = m_Grid
            formatStyles.ShowDialog()
            ' A form shown with ShowDialog is not disposed when closed, hence the explicit
            ' Dispose.
            formatStyles.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")
        End Try
    End Sub

    Private Sub UiChkShowParentHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If UiChkShowParentHeaders.Checked Then
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Only the first child table is changed. This relies on at least one child table existing,
    ''' which ReadGridProperties enforces by disabling the checkbox otherwise.
    ''' </summary>
    Private Sub UiChkShowChildHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If UiChkShowChildHeaders.Checked Then
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Sub chkAllowRemoveColumns_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkAllowRemoveColumns.Checked Then
            m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Sub UiChkRepeatParentHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If UiChkRepeatParentHeaders.Checked Then
            m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Function SavePreferences() As Boolean
        Return True
    End Function

    Private Sub cboAutoSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both sides are upper-cased, so the comparison ignores case. Any text other than the "No"
        ' option, including empty text, turns auto resize on.
        Dim AutoSize As String = sender.text.ToString().ToUpper
        If AutoSize = "No - horizontal scroll ON".ToUpper Then
            SetAutoSize(False)
        Else
            SetAutoSize(True)
        End If
    End Sub

    ''' <summary>
    ''' Turning auto resize off also widens each visible root-table column by 5. For example, a
    ''' 100-wide column becomes 105, and each further switch to off adds another 5. Child table
    ''' columns are left alone.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)
        Dim aColumn As Janus.Windows.GridEX.GridEXColumn
        If Not lStatus Then
            Me.Grid.ColumnAutoResize = False

            For Each aColumn In Grid.RootTable.Columns
                If aColumn.Visible Then
                    aColumn.Width = aColumn.Width + 5
                End If
            Next
        Else
            Me.Grid.ColumnAutoResize = True
        End If
    End Sub

    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged
        ' Keeps the minutes editor usable only while auto refresh is checked, matching the rule in
        ' the AutoRefreshMinutes setter.
        IntAutoRefreshMinutes.Enabled = sender.checked
    End Sub

    Private Sub btnGridBaseFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGridBaseFont.Click
        Try
            Dim fd As New FontDialog
            ' Starts the dialog at the grid's current row font. The new font is applied only when
            ' the user confirms with OK.
            fd.Font = m_Grid.RowFormatStyle.Font
            If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                m_Grid.RowFormatStyle.Font = fd.Font
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnGridBaseFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Bound to SelectedColorChanged rather than a click, so setting SelectedColor in
    ''' ReadGridProperties also runs it and writes the same back colour to the grid.
    ''' </summary>
    Private Sub UiColorButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged
        m_Grid.RowFormatStyle.BackColor = UiColorButton1.SelectedColor
    End Sub
#End Region

End Class
