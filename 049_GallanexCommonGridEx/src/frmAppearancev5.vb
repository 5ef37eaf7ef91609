' Lets the user edit a Janus GridEX's look and behaviour in place, with no separate apply step.
' Assigning Grid copies the grid's current settings into the form's checkboxes and combos. It then
' attaches change handlers, so every later user edit writes straight back to that same grid. The
' constructor must first fill the enum combos, so that ReadGridProperties can select items that
' equal the grid's enum values. The string properties expose checkbox states as "TRUE"/"FALSE"
' text for a caller to store and restore between sessions.
Imports Janus.Windows.GridEX

Public Class frmAppearancev5
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " ========== Public properties =========="

    ''' <summary>
    ''' Setting this property immediately calls ReadGridProperties, which loads the controls and
    ''' attaches the handlers. Each assignment attaches the handlers again, so assigning a second
    ''' grid makes each of those handlers run once per assignment on every change.
    ''' </summary>
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
            ReadGridProperties()
        End Set
    End Property

    Public Property ClearListBeforeRefresh() As String
        Get
            ' Boolean.ToString gives "True" or "False", and ToUpper turns it into "TRUE" or
            ' "FALSE", the same text the setter tests for.
            Return chkClearRefresh.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            ' Only the exact text "TRUE" checks the box; any other value, including an empty
            ' string, unchecks it.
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

    Public Property ShowGridEx() As String
        Get
            Return chkShowGridEx.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            ' This one is the reverse of its neighbours: only "FALSE" unchecks, so an empty or
            ' unknown value leaves the grid shown by default.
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

    Public Property AutoRefreshMinutes() As String
        Get
            Return IntAutoRefreshMinutes.Value.ToString
        End Get
        Set(ByVal Value As String)
            ' A non-empty string is converted implicitly to the numeric Value, so non-numeric text
            ' raises a conversion error here. The enabled state follows chkAutoRefresh, and
            ' chkAutoRefresh_CheckedChanged overwrites it whenever that box changes, so "15" with
            ' AutoRefresh "TRUE" gives an enabled 15.
            If Value <> String.Empty Then
                IntAutoRefreshMinutes.Value = Value
                IntAutoRefreshMinutes.Enabled = chkAutoRefresh.Checked
            Else
                ' An empty string means no interval: 0 and disabled. Checking AutoRefresh later
                ' still re-enables the field through its handler.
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
            ' Returns the grid's GroupByBoxVisible as "True"/"False", not upper-cased like the
            ' other properties. Grid must already be set, or this dereferences Nothing.
            Return m_Grid.GroupByBoxVisible
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

#End Region

#Region " ========== Private member =========="


    ''' <summary>
    ''' The single grid that every handler reads from and writes to. The handlers use it without a
    ''' null check.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX

#End Region

    ''' <summary>
    ''' The combos hold boxed enum values rather than strings, so that SelectedItem can be compared
    ''' with, and assigned to, the grid's enum properties. cboGridlines and cboGridlineStyle already
    ''' have Handles clauses, but filling their items here does not change their selection.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'setup the combos
        FillComboWithEnumValues(cboTotalRowPosition, GetType(TotalRowPosition))
        FillComboWithEnumValues(cboEnterKey, GetType(EnterKeyBehavior))
        FillComboWithEnumValues(cboScrollBars, GetType(Janus.Windows.GridEX.ScrollBars))
        FillComboWithEnumValues(cboGridlines, GetType(GridLines))
        FillComboWithEnumValues(cboGridlineStyle, GetType(GridLineStyle))

    End Sub

#Region "Private methods"


    ''' <summary>
    ''' Does nothing when no grid is set. Any exception is logged and skips the rest of the steps,
    ''' including attaching the handlers, so the controls then stop editing the grid.
    ''' </summary>
    Private Sub ReadGridProperties()
        Try
            If Not m_Grid Is Nothing Then


                'background color
                UiColorButton1.SelectedColor = m_Grid.RowFormatStyle.BackColor


                'row headers
                If m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    chkRowHeaders.Checked = True
                Else
                    chkRowHeaders.Checked = False
                End If

                'alternating rows
                chkAlternatingRows.Checked = m_Grid.AlternatingColors

                'nav bar
                chkRecordNavigator.Checked = m_Grid.RecordNavigator

                'edit behavior
                m_Grid.DelayEditionOnClick = False
                ' Together with the line above, these writes change the grid just by opening the
                ' form, whatever the user later picks.
                m_Grid.TreeLines = True
                m_Grid.TreeLineColor = Color.Blue

                'setup column headers
                If m_Grid.RootTable.ChildTables.Count <> 0 Then
                    ' Only the first child table is read and edited. With no child tables the
                    ' checkbox is disabled, so its handler, which indexes ChildTables(0), cannot
                    ' be triggered by the user.
                    If m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                        UiChkShowChildHeaders.Checked = True
                    Else
                        UiChkShowChildHeaders.Checked = False
                    End If
                Else
                    UiChkShowChildHeaders.Enabled = False
                End If

                'setup column headers
                If m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    UiChkShowParentHeaders.Checked = True
                Else
                    UiChkShowParentHeaders.Checked = False
                End If

                'setup repeat headers
                If m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    UiChkRepeatParentHeaders.Checked = True
                Else
                    UiChkRepeatParentHeaders.Checked = False
                End If

                'group totals
                Select Case m_Grid.GroupTotals
                    ' Any other GroupTotals value leaves the combo text as it was. These three
                    ' texts must match the cases in cboGroupTotals_SelectedIndexChanged exactly.
                    Case Janus.Windows.GridEX.GroupTotals.Always
                        cboGroupTotals.Text = "Yes"
                    Case Janus.Windows.GridEX.GroupTotals.Never
                        cboGroupTotals.Text = "No"
                    Case Janus.Windows.GridEX.GroupTotals.ExpandedGroup
                        cboGroupTotals.Text = "Only expanded"
                End Select

                'gridlines
                cboGridlines.SelectedItem = m_Grid.GridLines

                'gridstyles
                cboGridlineStyle.SelectedItem = m_Grid.GridLineStyle

                'scroll bars
                cboScrollBars.SelectedItem = m_Grid.ScrollBars

                'autosize columns
                Dim lStatus As Boolean = m_Grid.ColumnAutoResize
                ' This text must match the string tested in cboAutoSize_SelectedIndexChanged;
                ' otherwise that handler falls to its Case Else and turns autosize on.
                If lStatus = False Then
                    cboAutoSize.Text = "No - horizontal scroll ON"
                Else
                    cboAutoSize.Text = "Yes - horizontal scroll OFF"
                End If

                'total row position
                cboTotalRowPosition.SelectedItem = m_Grid.TotalRowPosition

                'enter key
                cboEnterKey.SelectedItem = m_Grid.EnterKeyBehavior


                'set up events
                AddHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                ' These handlers are attached only after the initial values have been set above,
                ' so loading the controls does not write those values back to the grid. The combos
                ' with Handles clauses are already wired, so setting their selection above runs
                ' their handlers and writes the same value back.
                AddHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                AddHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged

                AddHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                ' The initial state is read from AllowRemoveColumns before the handler is attached.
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
            ' Errors are logged under this method's name and not rethrown, so the form still
            ' opens, partly loaded.
            Gallanex.Common.Utilities.LogError.Write(ex, "ReadGridProperties")
        End Try
    End Sub

    Private Sub FillComboWithEnumValues(ByVal combo As ComboBox, ByVal enumType As Type)
        ' Enum.GetValues returns a typed array, which is copied into an Object array for AddRange.
        ' The combo shows each value's ToString name. For an enum with no members, Length-1 is -1,
        ' which gives an empty array.
        Dim arr As Array = System.Enum.GetValues(enumType)
        Dim rgobj(arr.Length - 1) As Object
        arr.CopyTo(rgobj, 0)
        combo.Items.AddRange(rgobj)
    End Sub

#End Region

    Private Sub chkRowHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkRowHeaders.Checked Then
            ' The checkbox maps to InheritableBoolean True/False only. Reading maps any value
            ' other than True to unchecked, so a grid set to Default becomes False after the first
            ' toggle.
            m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True

        Else
            m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False

        End If

    End Sub

    Private Sub chkAlternatingRows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Grid.AlternatingColors = chkAlternatingRows.Checked
    End Sub

    Private Sub chkRecordNavigator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Grid.RecordNavigator = chkRecordNavigator.Checked
    End Sub


    Private Sub cboEnterKey_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' SelectedItem is an Object holding a boxed enum value, converted implicitly to the
        ' property's enum type.
        m_Grid.EnterKeyBehavior = cboEnterKey.SelectedItem
    End Sub

    Private Sub cboTotalRowPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.TotalRowPosition = cboTotalRowPosition.SelectedItem
    End Sub

    Private Sub cboScrollBars_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' SetAutoSize widens every visible column by 5 each time it turns autosize off. Choosing
        ' Both and then Horizontal therefore widens columns twice, for example from 100 to 110.
        m_Grid.ScrollBars = cboScrollBars.SelectedItem
        ' Automatic, None and Vertical turn column autosize on. Any choice with a horizontal bar
        ' turns it off.
        Select Case m_Grid.ScrollBars
            Case Janus.Windows.GridEX.ScrollBars.Automatic
                SetAutoSize(True)

            Case Janus.Windows.GridEX.ScrollBars.Both
                SetAutoSize(False)

            Case Janus.Windows.GridEX.ScrollBars.Horizontal
                SetAutoSize(False)

            Case Janus.Windows.GridEX.ScrollBars.None
                SetAutoSize(True)

            Case Janus.Windows.GridEX.ScrollBars.Vertical
                SetAutoSize(True)
        End Select

    End Sub

    Private Sub cboGridlines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlines.SelectedIndexChanged
        m_Grid.GridLines = cboGridlines.SelectedItem

    End Sub

    Private Sub cboGridlineStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlineStyle.SelectedIndexChanged
        m_Grid.GridLineStyle = cboGridlineStyle.SelectedItem
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' SavePreferences always returns True, so the form always closes. Edits were already
        ' applied to the grid as they were made.
        If SavePreferences() Then
            Me.Close()
        End If
    End Sub

    Private Sub cboGroupTotals_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroupTotals.SelectedIndexChanged
        Dim lCase As Object
        ' Late-bound read of the combo's text. Text matching none of the three cases leaves
        ' GroupTotals unchanged.
        lCase = sender.text

        Select Case lCase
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
            Dim lform As Gallanex.Common.Classes.frmFormatStylesAdvanced

            lform = New Gallanex.Common.Classes.frmFormatStylesAdvanced()
            ' The advanced dialog receives the same grid instance, so its edits also apply
            ' directly. The dialog is modal, and it is disposed once it returns.
            lform.Grid = m_Grid
            lform.ShowDialog()
            lform.Dispose()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")
        End Try

    End Sub

    Private Sub UiChkShowParentHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If UiChkShowParentHeaders.Checked Then
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If

    End Sub

    Private Sub UiChkShowChildHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If UiChkShowChildHeaders.Checked Then
            ' Only ChildTables(0) is changed; any further child tables keep their own header
            ' setting.
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If

    End Sub

    Private Sub chkAllowRemoveColumns_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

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

        ' Nothing is saved here; returning True simply lets uiBtnClose_Click close the form.
        Return True

    End Function


    Private Sub cboAutoSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Both sides are upper-cased, so the match ignores case. Every other text, including the
        ' "Yes" option or empty text, turns autosize on.
        Dim lCase As String = sender.text.ToString.ToUpper

        Select Case lCase
            Case "No - horizontal scroll ON".ToUpper
                SetAutoSize(False)
            Case Else
                SetAutoSize(True)
        End Select

    End Sub

    ''' <summary>
    ''' Goes through the Grid property, which returns the same field m_Grid. Turning autosize off
    ''' adds 5 to each visible root-table column width (100 becomes 105) so the columns fit without
    ''' autosize. Hidden columns and child-table columns keep their widths, and turning autosize on
    ''' changes no widths.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)
        Dim objColumn As GridEXColumn


        If lStatus = False Then
            Grid.ColumnAutoResize = False
            For Each objColumn In Grid.RootTable.Columns
                If objColumn.Visible = True Then
                    objColumn.Width = objColumn.Width + 5
                End If
            Next

        Else
            Grid.ColumnAutoResize = True
        End If


    End Sub

    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged

        ' Late-bound Checked on the sender. This handler is the one that keeps the minutes field's
        ' enabled state in step with the checkbox.
        IntAutoRefreshMinutes.Enabled = sender.checked

    End Sub

    Private Sub btnGridBaseFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridBaseFont.Click
        Dim Font As FontDialog

        Try

            Font = New FontDialog
            ' The dialog starts at the grid's current row font. Cancelling leaves the grid font
            ' unchanged.
            Font.Font = m_Grid.RowFormatStyle.Font

            If Font.ShowDialog = Windows.Forms.DialogResult.OK Then

                m_Grid.RowFormatStyle.Font = Font.Font

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnGridBaseFont_Click")
        End Try

    End Sub

    Private Sub UiColorButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged
        ' Despite the method name, this runs on every SelectedColorChanged, including when
        ' ReadGridProperties sets the colour, which writes the same colour back to the grid.
        m_Grid.RowFormatStyle.BackColor = UiColorButton1.SelectedColor

    End Sub
End Class
