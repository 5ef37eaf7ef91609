' User control that wraps a Janus GridEX with a quick-find box, a filter editor panel and a status
' label, and passes query-panel requests to its owning usrViewGeneric. Pressing Return or Tab in
' TextBox1, or clicking Find, runs FindNow. FindNow first removes earlier find highlights through
' ClearTemporaryFormatting. It then builds one Or-combined filter over the visible, tagged
' root-table columns, plus a yellow format condition for each column it searches. Both methods
' tell these highlights apart from other format conditions only by a shared category string. Clear
' empties the box, drops the highlights and removes the root filter.
Option Explicit On 

Imports Gallanex.Common
Imports Janus.Windows


Partial Public Class usrGridExGeneric
    Inherits System.Windows.Forms.UserControl

    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Owning view: its EntityDisplayName fills the caption in the constructor, and its QueryPanel
    ''' is called when the criteria button is clicked.
    ''' </summary>
    Dim usrViewGeneric As usrViewGeneric
    Dim _CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn

    ''' <summary>
    ''' The graph panel starts closed, and the grid-designer panel is hidden unless the caller
    ''' passes True for v5_GridDesignButtonSupport; HostApplication and HostFramework are only
    ''' stored.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal usrViewGeneric As usrViewGeneric, ByVal v5_GridDesignButtonSupport As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewGeneric = usrViewGeneric

        Me.uiPanelGraph.Closed = True

        If Not v5_GridDesignButtonSupport Then
            Me.pnlGridDesigner.Visible = False
        End If

        Me.lblEntityDisplayName.Text = usrViewGeneric.EntityDisplayName

        ' Keeps the criteria button caption in step with the filter panel however its visibility
        ' changes: Less while the panel is shown, More while it is hidden.
        AddHandler Me.uiPanelFilter.VisibleChanged, AddressOf uiPanelFilter_VisibleChanged

    End Sub

    Private Sub uiPanelFilter_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.uiPanelFilter.Visible Then
            uiBtnOpenCriteria.Text = "Less"
        Else
            uiBtnOpenCriteria.Text = "More"
        End If

    End Sub

    ''' <summary>
    ''' Whenever the filter editor's client area changes, the editor is docked to the top and the
    ''' panel is resized to the editor's width and its height plus 8 pixels, e.g. a 300x120 editor
    ''' gives a 300x128 panel. Any exception, such as one from a sender of another type, is
    ''' swallowed.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged

        Try
            CType(sender, Janus.Windows.FilterEditor.FilterEditor).Dock = DockStyle.Top
            Me.uiPanelFilter.ClientSize = New Size(CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width, CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 8)
        Catch ex As Exception
            ' Do nothing
        End Try

    End Sub

    Private Sub GridEX_CurrentLayoutChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX.CurrentLayoutChanged

        Try
        Catch ex As Exception
            Dim _Exception = ex
        End Try

    End Sub

    ''' <summary>
    ''' Not connected by Handles. In multiple selection, a left click adds the clicked row unless
    ''' that position is already selected; negative positions (no row) are ignored.
    ''' </summary>
    Private Sub GridEXSubEntity_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            If Me.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    Dim RowPosition As Integer = Me.GridEX.RowPositionFromPoint(e.X, e.Y)
                    If RowPosition >= 0 Then

                        Dim AddItem As Boolean = True
                        For Each Key As Janus.Windows.GridEX.GridEXSelectedItem In GridEX.SelectedItems
                            If Key.Position = RowPosition Then
                                AddItem = False
                            End If
                        Next

                        If AddItem Then
                            GridEX.SelectedItems.Add(CInt(RowPosition))
                        Else
                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            Dim _Exception = ex
        End Try

    End Sub

    ''' <summary>
    ''' Delegates to the owning view's QueryPanel; the button caption is updated separately, through
    ''' the VisibleChanged handler wired in the constructor.
    ''' </summary>
    Private Sub uiBtnFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOpenCriteria.Click

        Me.usrViewGeneric.QueryPanel()

    End Sub

    Private Sub uibtnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnFind.Click

        FindNow()

    End Sub

    ''' <summary>
    ''' Resets the quick find: empties the search box, removes only the temporary highlights, and
    ''' sets the root filter to Nothing so the grid shows all rows again; other format conditions
    ''' stay.
    ''' </summary>
    Private Sub uiBtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClear.Click
        'Clear Filter and Formatting


        Me.TextBox1.Text = String.Empty
        ClearTemporaryFormatting()
        GridEX.RootTable.FilterCondition = Nothing


    End Sub

    ''' <summary>
    ''' Removes only the format conditions whose category is the find-highlight marker set in
    ''' FindNow, and hides the status label with its text reset to Locating for the next search.
    ''' Errors are logged under ClearFilterandFormatting.
    ''' </summary>
    Private Sub ClearTemporaryFormatting()

        Try
            lblStatus.Visible = False
            lblStatus.Text = "Locating..."

            ' Every format condition in the root table must be a myGridEXFormatCondition. Any
            ' other type throws here, and the catch ends the loop early, so earlier conditions keep
            ' their highlight.
            For i As Integer = GridEX.RootTable.FormatConditions.Count - 1 To 0 Step -1
                Dim formatcondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition = GridEX.RootTable.FormatConditions(i)

                If formatcondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION" Then
                    ' Iterating from the last index down means a removal does not shift the
                    ' indexes still to be visited.
                    GridEX.RootTable.FormatConditions.RemoveAt(i)
                End If
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ClearFilterandFormatting")
        End Try

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Try

            ' Only Return and Tab start a search; e.Handled is left False, so the key still
            ' reaches the text box as usual.
            If e.KeyChar = ChrW(Keys.Return) Or e.KeyChar = ChrW(Keys.Tab) Then
                'Should capture Return and Tab
                'Dont capture escape or backspace

                FindNow()

            End If
        Catch ex As Exception
            Dim _Exception = ex
        End Try

    End Sub

    ''' <summary>
    ''' Builds the search in one pass over the root table's columns, choosing a match per column
    ''' from the field type and from what the text parses as. Example with abc, which is not a date,
    ''' number or boolean: text columns and columns of other types get Contains abc, while numeric
    ''' and boolean columns are skipped. A row is kept when any of these conditions match, and each
    ''' matching cell is painted yellow.
    ''' </summary>
    Private Sub FindNow()

        Try
            ClearTemporaryFormatting()


            ' An empty box just removes the filter and returns before the status update. The label
            ' therefore stays hidden, as ClearTemporaryFormatting left it, and the cursor is not
            ' changed.
            If TextBox1.Text = String.Empty Then
                GridEX.RootTable.FilterCondition = Nothing
                Exit Sub
            End If

            lblStatus.Visible = True
            lblStatus.Text = "Locating..."
            ' Lets the label paint before the column loop, which runs on the UI thread and holds
            ' the message loop until it ends.
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor

            ' Root condition that collects one child per searchable column, joined with Or, so a
            ' row passes when any column matches.
            Dim FilterCondition As Janus.Windows.GridEX.GridEXFilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition
            Dim _IsDate As Boolean = IsDate(Me.TextBox1.Text)
            Dim _IsNumeric As Boolean = IsNumeric(Me.TextBox1.Text)
            ' The comparison ignores case, so TRUE, true and False all count as boolean; any other
            ' text leaves boolean columns out of the search.
            Dim _IsBoolean As Boolean = IIf(Me.TextBox1.Text.ToUpper = "TRUE", True, False)
            If _IsBoolean = False Then _IsBoolean = IIf(Me.TextBox1.Text.ToUpper = "FALSE", True, False)

            For Each Column As Janus.Windows.GridEX.GridEXColumn In GridEX.RootTable.Columns
                If Column.Visible Then
                    If Not Column.Tag Is Nothing Then
                        ' Only visible columns with a Tag are searched, and the Tag is read
                        ' late-bound for its ACTFIELDTYPE. If that read fails, the exception ends
                        ' the whole search at the catch: highlights added so far are kept and no
                        ' filter is applied.
                        Select Case CType(Column.Tag.ACTFIELDTYPE, Act.Framework.Database.FieldDataType)
                            'If a string then add as a condition and HIGHLIGHT
                            Case Act.Framework.Database.FieldDataType.GUIDSTR, Act.Framework.Database.FieldDataType.EXTENDCHAR, Act.Framework.Database.FieldDataType.CHAR, Act.Framework.Database.FieldDataType.ALPHA
                                ' Text that parses as a date switches text columns from a Contains
                                ' match to a range check covering the whole entered day.
                                If Not _IsDate Then
                                    Dim FilterCondition1 As New Janus.Windows.GridEX.GridEXFilterCondition
                                    FilterCondition1 = New Janus.Windows.GridEX.GridEXFilterCondition(Column, Janus.Windows.GridEX.ConditionOperator.Contains, Me.TextBox1.Text)
                                    FilterCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, FilterCondition1)

                                    Dim FormatCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(System.Drawing.Color.Black)
                                    FormatCondition.Column = Column
                                    FormatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains
                                    FormatCondition.Value1 = Me.TextBox1.Text
                                    FormatCondition.FormatStyle.BackColor = Color.Yellow
                                    FormatCondition.TargetColumn = Column
                                    FormatCondition.Enabled = True
                                    ' ClearTemporaryFormatting checks only this marker, so every
                                    ' condition created here must carry it to be removed on the
                                    ' next find or clear.
                                    FormatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                    GridEX.RootTable.FormatConditions.Add(FormatCondition)
                                Else
                                    'Handles Date Searching for Anything Containing a Date...to be made better?
                                    Dim FilterCondition1 As New Janus.Windows.GridEX.GridEXFilterCondition
                                    ' The range runs from the parsed value to one millisecond
                                    ' before the next day. With a midnight value, every time of
                                    ' that day falls inside it, from 00:00:00.000 to 23:59:59.999.
                                    FilterCondition1 = New Janus.Windows.GridEX.GridEXFilterCondition(Column, Janus.Windows.GridEX.ConditionOperator.Between, Convert.ToDateTime(Me.TextBox1.Text), Convert.ToDateTime(Me.TextBox1.Text).AddDays(1).AddMilliseconds(-1))
                                    FilterCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, FilterCondition1)

                                    Dim FormatCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(System.Drawing.Color.Black)
                                    FormatCondition.Column = Column
                                    FormatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Between
                                    FormatCondition.Value1 = Convert.ToDateTime(Me.TextBox1.Text)
                                    FormatCondition.Value2 = Convert.ToDateTime(Me.TextBox1.Text).AddDays(1).AddMilliseconds(-1)
                                    FormatCondition.FormatStyle.BackColor = Color.Yellow
                                    FormatCondition.TargetColumn = Column
                                    FormatCondition.Enabled = True
                                    FormatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                    GridEX.RootTable.FormatConditions.Add(FormatCondition)
                                End If

                                'If a numeric then add as a condition and HIGHLIGHT
                            Case Act.Framework.Database.FieldDataType.SHORT, Act.Framework.Database.FieldDataType.INT32, Act.Framework.Database.FieldDataType.LONG
                                ' Numeric columns take part only when the text parses as a number,
                                ' and then match by equality on the text as typed rather than by a
                                ' partial match.
                                If Not _IsNumeric Then
                                Else
                                    Dim FilterCondition1 As New Janus.Windows.GridEX.GridEXFilterCondition
                                    FilterCondition1 = New Janus.Windows.GridEX.GridEXFilterCondition(Column, Janus.Windows.GridEX.ConditionOperator.Equal, Me.TextBox1.Text)
                                    FilterCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, FilterCondition1)

                                    Dim FormatCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(System.Drawing.Color.Black)
                                    FormatCondition.Column = Column
                                    FormatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal
                                    FormatCondition.Value1 = Me.TextBox1.Text
                                    FormatCondition.FormatStyle.BackColor = Color.Yellow
                                    FormatCondition.TargetColumn = Column
                                    FormatCondition.Enabled = True
                                    FormatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                    GridEX.RootTable.FormatConditions.Add(FormatCondition)
                                End If

                                'If a boolean then add as a condition and HIGHLIGHT
                            Case Act.Framework.Database.FieldDataType.BOOLEAN
                                ' Boolean columns join only for the words true or false, compared
                                ' by equality.
                                If Not _IsBoolean Then
                                Else
                                    Dim FilterCondition1 As New Janus.Windows.GridEX.GridEXFilterCondition
                                    FilterCondition1 = New Janus.Windows.GridEX.GridEXFilterCondition(Column, Janus.Windows.GridEX.ConditionOperator.Equal, Me.TextBox1.Text)
                                    FilterCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, FilterCondition1)

                                    Dim FormatCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(System.Drawing.Color.Black)
                                    FormatCondition.Column = Column
                                    FormatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal
                                    FormatCondition.Value1 = Me.TextBox1.Text
                                    FormatCondition.FormatStyle.BackColor = Color.Yellow
                                    FormatCondition.TargetColumn = Column
                                    FormatCondition.Enabled = True
                                    FormatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                    GridEX.RootTable.FormatConditions.Add(FormatCondition)
                                End If

                            ' Every other field type always gets a Contains match on the raw text,
                            ' whatever that text parses as.
                            Case Else
                                'Otherwise add as a condition and Highlight
                                Dim FilterCondition1 As New Janus.Windows.GridEX.GridEXFilterCondition
                                FilterCondition1 = New Janus.Windows.GridEX.GridEXFilterCondition(Column, Janus.Windows.GridEX.ConditionOperator.Contains, Me.TextBox1.Text)
                                FilterCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, FilterCondition1)

                                Dim FormatCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(System.Drawing.Color.Black)
                                FormatCondition.Column = Column
                                FormatCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains
                                FormatCondition.Value1 = Me.TextBox1.Text
                                FormatCondition.FormatStyle.BackColor = Color.Yellow
                                FormatCondition.TargetColumn = Column
                                FormatCondition.Enabled = True
                                FormatCondition.Catagory = "TEMPORARY_HIGHLIGHT_CONDITION"
                                GridEX.RootTable.FormatConditions.Add(FormatCondition)
                        End Select
                    End If
                End If
            Next

            ' No conditions means no visible tagged column accepted the text. Text columns and
            ' other types always add one, so this happens only when the candidates were numeric or
            ' boolean columns the text did not fit, or there were none. The message names the
            ' first type the text parsed as, checked in the order number, date, boolean.
            If FilterCondition.Conditions.Count = 0 Then
                If _IsNumeric = True Then
                    MessageBox.Show("No numeric columns to search.        ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Else
                    If _IsDate = True Then
                        MessageBox.Show("No date columns to search.            ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Else
                        If _IsBoolean = True Then
                            MessageBox.Show("No True/False columns to search.    ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                        Else
                            MessageBox.Show("No matches                                 ", "Find", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                        End If
                    End If
                End If
            Else
                ' Applying the combined filter here makes RecordCount below report only the
                ' matching rows.
                GridEX.RootTable.FilterCondition = FilterCondition
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uibtnFind_Click")
        End Try

        ' Runs after the catch too, so the cursor resets and the count shows even when the search
        ' failed. N0 adds group separators, e.g. 1234 becomes 1,234 found under a culture that
        ' uses commas.
        Cursor.Current = Cursors.Default
        lblStatus.Text = GridEX.RecordCount.ToString("N0") & " found."
        Application.DoEvents()

    End Sub


    Private Sub uiBtnGridDesign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnGridDesign.Click

    End Sub
End Class
