' Lets the user edit a Janus GridEX's appearance with changes applied live to the grid. The
' constructor loads the enum combo boxes. Assigning Grid calls ReadGridProperties, which copies
' the grid's settings into the controls and only then attaches most change handlers, so that
' filling the controls does not write values back. After that, each checkbox or combo change
' writes straight to the shared m_Grid. The string properties carry further options as
' "TRUE"/"FALSE" text for the caller to read and set.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.UI
Imports System.Drawing

Imports Gallanex.Common.Classes
Partial Public Class frmAppearancev5

#Region "Declarations"
    ''' <summary>
    ''' The grid being edited. Every handler dereferences it, so Grid must be assigned before the
    ''' user changes any control.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX


#End Region
    Sub New()
        InitializeComponent()
        ' Fills the combos before any grid exists, so ReadGridProperties can later select the
        ' grid's current value by matching the boxed enum item.
        FillComboWithEnumValues(cboTotalRowPosition, GetType(Janus.Windows.GridEX.TotalRowPosition))
        FillComboWithEnumValues(cboEnterKey, GetType(Janus.Windows.GridEX.EnterKeyBehavior))
        FillComboWithEnumValues(cboScrollBars, GetType(Janus.Windows.GridEX.ScrollBars))
        FillComboWithEnumValues(cboGridlines, GetType(Janus.Windows.GridEX.GridLines))
        FillComboWithEnumValues(cboGridlineStyle, GetType(Janus.Windows.GridEX.GridLineStyle))

    End Sub

#Region "Properties"

    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            ' Assign Grid once per form instance. Each call runs ReadGridProperties again and
            ' attaches its handlers again, so one control change would then write to the grid once
            ' per assignment.
            m_Grid = Value
            ReadGridProperties()
        End Set
    End Property


    ''' <summary>
    ''' Like the other flag properties below, the getter returns "TRUE" or "FALSE" from
    ''' Boolean.ToString upper-cased. The setter matches only the exact upper-case text, so "true"
    ''' or "Yes" unchecks the box.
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

    ''' <summary>
    ''' Unlike the other flags, this one defaults to checked. Only the exact text "FALSE" unchecks
    ''' it, so an empty or unknown value gives True.
    ''' </summary>
    Public Property ShowGridEx() As String
        Get
            Return chkShowGridEx.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "FALSE" Then
                chkShowGridEx.Checked = False
            Else
                chkShowGridEx.Checked = True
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
    Public Property ShowPivot() As String
        Get
            Return chkShowPivot.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkShowPivot.Checked = True
            Else
                chkShowPivot.Checked = False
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
    ''' Returns the numeric control's value as text. The setter converts non-empty text implicitly
    ''' into the control's Value, so non-numeric text throws.
    ''' </summary>
    Public Property AutoRefreshMinutes() As String
        Get
            Return IntAutoRefreshMinutes.Value.ToString
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                IntAutoRefreshMinutes.Value = Value
                ' Enabling copies the current auto-refresh checkbox state. Set AutoRefresh before
                ' AutoRefreshMinutes, or the enabled state may not match the checkbox.
                IntAutoRefreshMinutes.Enabled = chkAutoRefresh.Checked
            Else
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

    Public Property FilterModeStyle() As String
        Get
            ' Reads the grid directly, so this throws if Grid has not been assigned. The value is
            ' converted to String on return.
            Return m_Grid.GroupByBoxVisible
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

#End Region

#Region "Initialize"
    ''' <summary>
    ''' Copies grid state into the controls, then wires handlers. The controls bound with Handles
    ''' clauses (cboGridlines, cboGridlineStyle, cboGroupTotals, UiColorButton1) fire while being
    ''' set here. They write the grid's own value back, which is why m_Grid must already be set.
    ''' </summary>
    Private Sub ReadGridProperties()
        Try
            If m_Grid Is Nothing Then Exit Sub
            ' Raises SelectedColorChanged, and UiColorButton1_Click reassigns the same back colour
            ' to the grid.
            UiColorButton1.SelectedColor = m_Grid.RowFormatStyle.BackColor
            If m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                chkRowHeaders.Checked = True
            Else
                chkRowHeaders.Checked = False
            End If

            chkAlternatingRows.Checked = m_Grid.AlternatingColors
            chkRecordNavigator.Checked = m_Grid.RecordNavigator
            ' These three lines change the grid rather than read it, so opening this form always
            ' switches off delayed edit on click and turns on blue tree lines.
            m_Grid.DelayEditionOnClick = False
            m_Grid.TreeLines = True
            m_Grid.TreeLineColor = System.Drawing.Color.Blue


            ' Only the first child table is considered. With no child tables the checkbox is
            ' disabled, which keeps the user from reaching UiChkShowChildHeaders_CheckedChanged,
            ' since that handler indexes ChildTables(0).
            If m_Grid.RootTable.ChildTables.Count <> 0 Then
                If m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    UiChkShowChildHeaders.Checked = True
                Else
                    UiChkShowChildHeaders.Checked = False
                End If
            Else
                UiChkShowChildHeaders.Enabled = False
            End If
            If m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                UiChkShowParentHeaders.Checked = True
            Else
                UiChkShowParentHeaders.Checked = False
            End If


            If m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                UiChkRepeatParentHeaders.Checked = True
            Else
                UiChkRepeatParentHeaders.Checked = False
            End If

            ' Maps the three GroupTotals values onto the combo's fixed texts. The same strings are
            ' matched in cboGroupTotals_SelectedIndexChanged, so both places must change together.
            ' Any other value leaves the text as it was.
            Select Case m_Grid.GroupTotals
                Case Janus.Windows.GridEX.GroupTotals.Always
                    cboGroupTotals.Text = "Yes"
                Case Janus.Windows.GridEX.GroupTotals.Never
                    cboGroupTotals.Text = "No"
                Case Janus.Windows.GridEX.GroupTotals.ExpandedGroup
                    cboGroupTotals.Text = "Only expanded"
            End Select

            cboGridlines.SelectedItem = m_Grid.GridLines
            cboGridlineStyle.SelectedItem = m_Grid.GridLineStyle
            cboScrollBars.SelectedItem = m_Grid.ScrollBars
            ' The text chosen here must match the literal compared in
            ' cboAutoSize_SelectedIndexChanged. Any other text there counts as auto-resize on.
            If Not m_Grid.ColumnAutoResize Then
                cboAutoSize.Text = "No - horizontal scroll ON"
            Else
                cboAutoSize.Text = "Yes - horizontal scroll OFF"
            End If
            cboTotalRowPosition.SelectedItem = m_Grid.TotalRowPosition

            cboEnterKey.SelectedItem = m_Grid.EnterKeyBehavior

            ' Handlers are attached only after every control has been loaded. This way the
            ' assignments above do not fire writes back into the grid.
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
        Catch ex As Exception
            LogError.Write(ex, "ReadGridProperties")
        End Try
    End Sub


    ''' <summary>
    ''' Enum.GetValues returns a typed array, so it is copied into an Object array to suit
    ''' Items.AddRange. The items stay boxed enum values, so SelectedItem can be cast straight back
    ''' with CType.
    ''' </summary>
    Private Sub FillComboWithEnumValues(ByVal combo As ComboBox, ByVal enumType As Type)
        Dim values As Array = [Enum].GetValues(enumType)
        Dim enumValues(values.Length - 1) As Object

        values.CopyTo(enumValues, 0)
        combo.Items.AddRange(enumValues)

    End Sub


#End Region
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
        ' The cast succeeds because the combo holds only EnterKeyBehavior values added in the
        ' constructor.
        m_Grid.EnterKeyBehavior = CType(cboEnterKey.SelectedItem, Janus.Windows.GridEX.EnterKeyBehavior)
    End Sub

    Private Sub cboTotalRowPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.TotalRowPosition = CType(cboTotalRowPosition.SelectedItem, Janus.Windows.GridEX.TotalRowPosition)
    End Sub

    ''' <summary>
    ''' The scroll-bar choice also drives column auto-resize. Vertical and None turn auto-resize on.
    ''' Automatic, Both and Horizontal turn it off and widen the columns. cboAutoSize is not updated
    ''' to match.
    ''' </summary>
    Private Sub cboScrollBars_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.ScrollBars = CType(cboScrollBars.SelectedItem, Janus.Windows.GridEX.ScrollBars)

        Select Case m_Grid.ScrollBars
            Case Janus.Windows.GridEX.ScrollBars.Vertical
                SetAutoSize(True)
            Case Janus.Windows.GridEX.ScrollBars.Automatic
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.Both
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.None
                SetAutoSize(True)
            Case Janus.Windows.GridEX.ScrollBars.Horizontal
                SetAutoSize(False)
        End Select
    End Sub

    Private Sub cboGridlines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlines.SelectedIndexChanged
        m_Grid.GridLines = CType(cboGridlines.SelectedItem, Janus.Windows.GridEX.GridLines)
    End Sub

    Private Sub cboGridlineStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlineStyle.SelectedIndexChanged
        m_Grid.GridLineStyle = CType(cboGridlineStyle.SelectedItem, Janus.Windows.GridEX.GridLineStyle)
    End Sub
    ''' <summary>
    ''' SavePreferences returns True unconditionally, so OK always closes the form. Grid changes
    ''' have already been applied by the handlers.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If SavePreferences() Then Me.Close()
    End Sub

    Private Sub cboGroupTotals_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroupTotals.SelectedIndexChanged
        ' Late-bound read of the combo's text, matched against the three literals used in
        ' ReadGridProperties. Any other text leaves GroupTotals unchanged.
        Select Case sender.text
            Case "Yes"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
            Case "No"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.Never
            Case "Only expanded"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroup
        End Select

    End Sub

    ''' <summary>
    ''' The advanced form receives the same grid object, so its edits affect the grid directly. It
    ''' is shown modally and disposed once it closes.
    ''' </summary>
    Private Sub uiBtnAdvanced_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAdvanced.Click

        Try
            Dim frmAdvanced As New frmFormatStylesAdvanced

            frmAdvanced.Grid = m_Grid

            frmAdvanced.ShowDialog()
            frmAdvanced.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")
        End Try
    End Sub

    Private Sub UiChkShowParentHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If UiChkShowParentHeaders.Checked = True Then
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub


    ''' <summary>
    ''' Assumes the grid has at least one child table. ReadGridProperties disables this checkbox
    ''' when there are none.
    ''' </summary>
    Private Sub UiChkShowChildHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If UiChkShowChildHeaders.Checked = True Then
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Sub chkAllowRemoveColumns_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If chkAllowRemoveColumns.Checked = True Then
            m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Sub UiChkRepeatParentHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If UiChkRepeatParentHeaders.Checked = True Then
            m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub


    Private Function SavePreferences() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The comparison upper-cases both sides, so it ignores case. Only the "No - horizontal scroll
    ''' ON" text disables auto-resize; anything else, including an empty selection, enables it.
    ''' </summary>
    Private Sub cboAutoSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Value As String = sender.text.ToString.ToUpper
        If Value = "No - horizontal scroll ON".ToUpper Then
            SetAutoSize(False)
        Else
            SetAutoSize(True)
        End If

    End Sub

    ''' <summary>
    ''' False turns off auto-resize and adds 5 pixels to each visible root-table column. Hidden
    ''' columns and child tables are untouched. The widening builds up on each call: a 100-pixel
    ''' column becomes 105, then 110 if Both is chosen again. True only turns auto-resize back on
    ''' and does not undo the widths.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)
        If lStatus = False Then
            Grid.ColumnAutoResize = False
            For Each col As Janus.Windows.GridEX.GridEXColumn In Me.Grid.RootTable.Columns
                If col.Visible Then
                    col.Width = col.Width + 5
                End If

            Next
        Else
            Grid.ColumnAutoResize = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the minutes box usable only while auto-refresh is checked. The AutoRefreshMinutes
    ''' setter applies the same rule when a value is loaded.
    ''' </summary>
    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged
        IntAutoRefreshMinutes.Enabled = sender.checked
    End Sub


    Private Sub btnGridBaseFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGridBaseFont.Click
        Try
            ' The dialog starts with the grid's current row font. Cancelling leaves the font
            ' unchanged, and any failure is logged rather than raised.
            Dim fd As New FontDialog
            fd.Font = m_Grid.RowFormatStyle.Font
            If fd.ShowDialog = DialogResult.OK Then

                m_Grid.RowFormatStyle.Font = fd.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnGridBaseFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on SelectedColorChanged, including the change made in
    ''' ReadGridProperties, and sets the row back colour.
    ''' </summary>
    Private Sub UiColorButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged
        m_Grid.RowFormatStyle.BackColor = UiColorButton1.SelectedColor
    End Sub
End Class
