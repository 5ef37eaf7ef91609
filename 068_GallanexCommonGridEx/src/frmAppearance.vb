' Shows and edits the display settings of a Janus GridEX in place. Assigning Grid copies the
' grid's current state into the form's check boxes and combo boxes and then attaches change
' handlers, so each later user change is written straight to the grid rather than held until OK.
' Some handlers are wired with Handles when the form is built, and the rest are attached by
' AddHandler only after loading. The String properties pass check box states to and from the
' caller as "TRUE"/"FALSE" text.
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Public Class frmAppearance

    ''' <summary>
    ''' The grid being edited; every grid-writing handler reads through this field, so those
    ''' handlers need Grid to have been set.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' Filling these five combos with boxed enum values lets ReadGridProperties select items by
    ''' enum equality and lets the handlers turn SelectedItem back into the enum with CInt.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FillComboWithEnumValues(Me.cboTotalRowPosition, GetType(Janus.Windows.GridEX.TotalRowPosition))
        FillComboWithEnumValues(Me.cboEnterKey, GetType(Janus.Windows.GridEX.EnterKeyBehavior))
        FillComboWithEnumValues(Me.cboScrollBars, GetType(Janus.Windows.GridEX.ScrollBars))
        FillComboWithEnumValues(Me.cboGridlines, GetType(Janus.Windows.GridEX.GridLines))
        FillComboWithEnumValues(Me.cboGridlineStyle, GetType(Janus.Windows.GridEX.GridLineStyle))

    End Sub
    ''' <summary>
    ''' The setter reloads the form from the new grid; assigning Nothing stores it but loads
    ''' nothing. Each non-null assignment attaches the AddHandler set again, so a second assignment
    ''' makes each change run its handler twice.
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

    ''' <summary>
    ''' Boolean.ToString gives "True", so the getter yields "TRUE" or "FALSE". The setter compares
    ''' case-sensitively, so "True", "yes" or an empty string all uncheck the box.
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

    ''' <summary>
    ''' Same "TRUE"/"FALSE" text convention as ClearListBeforeRefresh.
    ''' </summary>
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

    ''' <summary>
    ''' Same "TRUE"/"FALSE" text convention as ClearListBeforeRefresh.
    ''' </summary>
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
    ''' Same "TRUE"/"FALSE" text convention as ClearListBeforeRefresh.
    ''' </summary>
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

    ''' <summary>
    ''' Same "TRUE"/"FALSE" text convention as ClearListBeforeRefresh; changing the box also enables
    ''' or disables the minutes field through chkAutoRefresh_CheckedChanged.
    ''' </summary>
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
    ''' Set AutoRefresh before this property, because the enabled state is copied from
    ''' chkAutoRefresh at the moment of the call. For example, "15" with the box unchecked gives 15
    ''' shown but disabled. Empty text gives 0 and disabled, and non-numeric text makes CInt throw.
    ''' </summary>
    Public Property AutoRefreshMinutes() As String
        Get
            Return IntAutoRefreshMinutes.Value.ToString
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                IntAutoRefreshMinutes.Value = CInt(Value)
                Me.IntAutoRefreshMinutes.Enabled = chkAutoRefresh.Checked
            Else
                IntAutoRefreshMinutes.Value = 0
                Me.IntAutoRefreshMinutes.Enabled = False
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
    ''' The getter returns the grid's GroupByBoxVisible flag as text, "True" or "False" in mixed
    ''' case, and fails if Grid was never set.
    ''' </summary>
    Public Property FilterModeStyle() As String
        Get
            Return m_Grid.GroupByBoxVisible
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ''' <summary>
    ''' Copies grid state into the controls first and attaches the handlers last, so loading does
    ''' not write values back through them.
    ''' </summary>
    Private Sub ReadGridProperties()
        Try
            If m_Grid Is Nothing = False Then

                Me.UiColorButton1.SelectedColor = m_Grid.RowFormatStyle.BackColor

                If m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    Me.chkRowHeaders.Checked = True
                Else
                    Me.chkRowHeaders.Checked = False
                End If

                Me.chkAlternatingRows.Checked = m_Grid.AlternatingColors
                chkRecordNavigator.Checked = m_Grid.RecordNavigator


                ' These three lines write to the grid instead of reading it, so just assigning
                ' Grid changes editing delay and tree line display.
                m_Grid.DelayEditionOnClick = False
                m_Grid.TreeLines = True
                m_Grid.TreeLineColor = System.Drawing.Color.Blue

                ' Only the first child table is considered. With no child tables the box is
                ' disabled, which keeps the user from reaching its handler, since that handler
                ' indexes ChildTables(0).
                If m_Grid.RootTable.ChildTables.Count <> 0 Then
                    If m_Grid.RootTable.ChildTables.Item(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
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

                ' These three strings must match the ones cboGroupTotals_SelectedIndexChanged
                ' tests. Any other GroupTotals value leaves the combo text unchanged.
                Select Case m_Grid.GroupTotals
                    Case Janus.Windows.GridEX.GroupTotals.VisibleAlways
                        cboGroupTotals.Text = "Yes"
                    Case Janus.Windows.GridEX.GroupTotals.Hide
                        cboGroupTotals.Text = "No"
                    Case Janus.Windows.GridEX.GroupTotals.VisibleExpanded
                        cboGroupTotals.Text = "Only expanded"
                End Select

                ' These combos are wired with Handles, so selecting the item here may fire their
                ' handlers, which write the same value back to the grid.
                cboGridlines.SelectedItem = m_Grid.GridLines
                cboGridlineStyle.SelectedItem = m_Grid.GridLineStyle
                cboScrollBars.SelectedItem = m_Grid.ScrollBars


                ' These texts must match the string cboAutoSize_SelectedIndexChanged compares
                ' with. Its handler is attached only afterwards, so loading never runs SetAutoSize
                ' and never widens columns.
                If m_Grid.ColumnAutoResize = True Then
                    Me.cboAutoSize.Text = "Yes - horizontal scroll OFF"
                Else
                    Me.cboAutoSize.Text = "No - horizontal scroll ON"
                End If


                Me.cboTotalRowPosition.SelectedItem = m_Grid.TotalRowPosition
                Me.cboEnterKey.SelectedItem = m_Grid.EnterKeyBehavior


                AddHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                AddHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                AddHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged
                AddHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                ' The state is set before the handler is attached, so loading does not write the
                ' flag back.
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
            ' Errors are logged and swallowed. If one occurs before the AddHandler lines, the form
            ' shows partial values and none of those controls update the grid.
            LogError.Write(ex, "ReadGridProperties")
        End Try
    End Sub

    ''' <summary>
    ''' Enum.GetValues returns a typed array, so it is copied into an Object array because
    ''' Items.AddRange takes Object(). An enum with no members gives arrObj(-1), a zero-length
    ''' array, and adds nothing.
    ''' </summary>
    Private Sub FillComboWithEnumValues(ByVal combo As System.Windows.Forms.ComboBox, ByVal enumType As System.Type)
        ' 1a. Get a list of values corresponding to enumType elements.
        Dim arr As System.Array = System.Enum.GetValues(enumType)
        ' 1b. Convert the array of values to an array of objects
        Dim arrObj(arr.Length - 1) As Object
        arr.CopyTo(arrObj, 0)
        ' 2. Add values in array of objects to combo box
        combo.Items.AddRange(arrObj)
    End Sub

    Private Sub chkRowHeaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chkRowHeaders.Checked = True Then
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
        ' CInt unboxes the selected enum item to its integer value, which is then implicitly
        ' converted back to the property's enum type.
        m_Grid.EnterKeyBehavior = CInt(Me.cboEnterKey.SelectedItem)
    End Sub

    Private Sub cboTotalRowPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.TotalRowPosition = CInt(Me.cboTotalRowPosition.SelectedItem)
    End Sub

    ''' <summary>
    ''' SetAutoSize(False) widens columns each time it runs. For example, choosing Horizontal turns
    ''' ColumnAutoResize off and grows a visible 100-wide column to 105.
    ''' </summary>
    Private Sub cboScrollBars_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        m_Grid.ScrollBars = CInt(Me.cboScrollBars.SelectedItem)
        ' None and Vertical turn column auto-resize on. Both, Horizontal and Automatic turn it
        ' off. The cboAutoSize text is not updated to match.
        Select Case m_Grid.ScrollBars
            Case ScrollBars.Both
                Me.SetAutoSize(False)
            Case ScrollBars.Horizontal
                Me.SetAutoSize(False)
            Case ScrollBars.Vertical
                Me.SetAutoSize(True)
            Case ScrollBars.None
                Me.SetAutoSize(True)
            Case ScrollBars.Automatic
                Me.SetAutoSize(False)
        End Select
    End Sub

    Private Sub cboGridlines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlines.SelectedIndexChanged
        m_Grid.GridLines = CInt(Me.cboGridlines.SelectedItem)
    End Sub

    Private Sub cboGridlineStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlineStyle.SelectedIndexChanged
        m_Grid.GridLineStyle = CInt(Me.cboGridlineStyle.SelectedItem)
    End Sub

    ''' <summary>
    ''' Grid changes are already applied by the handlers, and SavePreferences returns True, so OK
    ''' just closes.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If Me.SavePreferences = True Then
            Me.Close()
        End If
    End Sub

    Private Sub cboGroupTotals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroupTotals.SelectedIndexChanged
        ' sender.text is late-bound. Text that matches none of the cases leaves GroupTotals
        ' unchanged.
        Select Case sender.text
            Case "Yes"
                m_Grid.GroupTotals = GroupTotals.VisibleAlways
            Case "No"
                m_Grid.GroupTotals = GroupTotals.Hide
            Case "Only expanded"
                m_Grid.GroupTotals = GroupTotals.VisibleExpanded
        End Select
    End Sub

    ''' <summary>
    ''' The advanced dialog edits the same grid object, modally, and is disposed once it returns.
    ''' </summary>
    Private Sub uiBtnAdvanced_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAdvanced.Click
        Try
            Dim frmItem As New frmFormatStylesAdvanced
            frmItem.Grid = m_Grid

            frmItem.ShowDialog()
            frmItem.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")
        End Try
    End Sub

    Private Sub UiChkShowParentHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.UiChkShowParentHeaders.Checked = True Then
            Me.m_Grid.ColumnHeaders = InheritableBoolean.True
        Else
            Me.m_Grid.ColumnHeaders = InheritableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Indexes ChildTables(0) without a count check; the user can only reach this while the box is
    ''' enabled, which ReadGridProperties allows only when a child table existed.
    ''' </summary>
    Private Sub UiChkShowChildHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.UiChkShowChildHeaders.Checked = True Then
            Me.m_Grid.RootTable.ChildTables(0).ColumnHeaders = InheritableBoolean.True
        Else
            Me.m_Grid.RootTable.ChildTables(0).ColumnHeaders = InheritableBoolean.False
        End If
    End Sub

    Private Sub chkAllowRemoveColumns_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.chkAllowRemoveColumns.Checked = True Then
            Me.m_Grid.AllowRemoveColumns = InheritableBoolean.True
        Else
            Me.m_Grid.AllowRemoveColumns = InheritableBoolean.False
        End If
    End Sub

    Private Sub UiChkRepeatParentHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.UiChkRepeatParentHeaders.Checked = True Then
            Me.m_Grid.RepeatHeaders = InheritableBoolean.True
        Else
            Me.m_Grid.RepeatHeaders = InheritableBoolean.False
        End If
    End Sub
    ''' <summary>
    ''' Always returns True, so the OK button always closes the form.
    ''' </summary>
    Private Function SavePreferences() As Boolean
        Return True
    End Function

    Private Sub cboAutoSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Compares upper-cased text, so any entry other than the "No" option, including empty
        ' text, turns auto-resize on.
        Dim Value As String = sender.text.ToString.ToUpper

        If Value = "No - horizontal scroll ON".ToUpper Then
            Me.SetAutoSize(False)
        Else
            Me.SetAutoSize(True)
        End If
    End Sub
    ''' <summary>
    ''' False turns auto-resize off and adds 5 to every visible root column each call, so the
    ''' widening builds up; two calls turn 100 into 110. True only sets the flag and does not undo
    ''' earlier widening.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)
        If lStatus = False Then
            Me.Grid.ColumnAutoResize = False
            Dim column As GridEXColumn
            For Each column In Me.Grid.RootTable.Columns
                If column.Visible = True Then
                    column.Width += 5
                End If
            Next
        Else
            Me.Grid.ColumnAutoResize = True
        End If
    End Sub

    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged
        ' sender.checked is late-bound and keeps the minutes field usable only while auto-refresh
        ' is ticked.
        Me.IntAutoRefreshMinutes.Enabled = sender.checked
    End Sub

    Private Sub btnGridBaseFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridBaseFont.Click
        Try
            ' The dialog opens on the grid's current row font; only OK applies the choice, and
            ' Cancel leaves the font unchanged.
            Dim dlg As New FontDialog
            dlg.Font = Me.m_Grid.RowFormatStyle.Font
            Dim diagRes As DialogResult = dlg.ShowDialog()
            If diagRes = System.Windows.Forms.DialogResult.OK Then
                Me.m_Grid.RowFormatStyle.Font = dlg.Font

            End If
        Catch ex As Exception
            LogError.Write(ex, "btnGridBaseFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on SelectedColorChanged, including when ReadGridProperties sets
    ''' the color, and writes the same color back to the grid.
    ''' </summary>
    Private Sub UiColorButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged
        Me.m_Grid.RowFormatStyle.BackColor = UiColorButton1.SelectedColor
    End Sub

End Class
