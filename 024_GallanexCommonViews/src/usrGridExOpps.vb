' Hosts the opportunity list grid (a Janus GridEX) and connects its events to the Act! framework.
' Cell edits are written back to the matching Opportunity, and clicked cell texts open web pages,
' mail, files or related records. Text typed in the filter row is turned into grid filter
' conditions. Each record row carries its opportunity GUID in the "OPPORTUNITY OpportunityID"
' column, and many handlers start by looking the opportunity up from that value through
' HostFramework. The parent UsrViewOpportunityList holds the dataset, menus, refresh flag and
' edit/delete actions these handlers call; most handlers are attached by GridEXAddHandlers after
' construction, a few through Handles clauses. Color rules keyed on opportunity GUIDs live in a
' dataset shared by all instances and are saved to XML before the parent rebinds the grid colors.
#Region "Imports"

Option Explicit On
Imports System.Data
Imports Janus.Windows.GridEX
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
#End Region

''' <summary>
''' Control wrapping GridEX_Opps; the grid's data source, menus and refresh state belong to the
''' UsrViewOpportunityList passed to the constructor, and this class reacts to grid events and
''' forwards work to it.
''' </summary>
Public Class usrGridExOpps

#Region "Declarations"

    ''' <summary>
    ''' Shared by every instance of this control: a rules dataset whose "Rules" table holds one row
    ''' per colored opportunity, matched on Value1 against the opportunity GUID;
    ''' GridExApplyOpportunityIDColorRule edits it and writes it to
    ''' PreferencesOLP.xmlFileNameOpportunityID.
    ''' </summary>
    Friend Shared oDSOpportunityID As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules()
    ''' <summary>
    ''' Shared column under the last right-click on a column header, set in GridEX_Opps_MouseDown
    ''' just before the column menu opens; it keeps that value until the next header right-click.
    ''' </summary>
    Friend Shared CurrentGridEXColumn As GridEXColumn

    ''' <summary>
    ''' One rich-text editor reused for every custom cell edit: InitCustomEdit hands it to the grid
    ''' with its toolbar hidden and EndCustomEdit reads its TextRTF back, so the two calls must pair
    ''' up on the same edit.
    ''' </summary>
    Friend ursRTFEditor As New Gallanex.Common.Utilities.ursRTFEditor

    'Custom windows
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Parent view used by almost every handler: its Opportunities table, context menus,
    ''' SkipRefresh flag, selection label and EditOpportunity/DeleteOpportunities actions.
    ''' </summary>
    Dim UsrViewOpportunityList As UsrViewOpportunityList


    'Preferences
    Dim PreferencesOLP As Preferences_OpportunityList
    Dim PreferencesToolkit As Preferences_Impact

    ''' <summary>
    ''' Replaced by a new form on each color-rule run and only shown when more than 200 items are
    ''' selected.
    ''' </summary>
    Dim oProgressBar As New Gallanex.Common.Utilities.frmProgressBar


#End Region


#Region "Initialization"


    ''' <summary>
    ''' Only stores the host objects and preferences; the Handles-clause handlers are live once
    ''' InitializeComponent has created GridEX_Opps, but the AddHandler-wired events stay detached
    ''' until GridEXAddHandlers is called.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal UsrViewOpportunityList As UsrViewOpportunityList, _
    ByVal PreferencesOLP As Preferences_OpportunityList, _
    ByVal PreferencesToolkit As Preferences_Impact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        '---------------------------------------------------------------------
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesOLP = PreferencesOLP
        Me.PreferencesToolkit = PreferencesToolkit
        Me.UsrViewOpportunityList = UsrViewOpportunityList

    End Sub




#End Region


#Region "Gridex Helpers"

    ''' <summary>
    ''' Removing first means that calling this more than once still leaves each handler attached
    ''' once; RemoveHandler matches delegates by target and method, so the new delegate instances in
    ''' GridEXRemoveHandlers detach the ones added here.
    ''' </summary>
    Public Sub GridEXAddHandlers()

        GridEXRemoveHandlers()

        AddHandler Me.GridEX_Opps.MouseDown, New MouseEventHandler(AddressOf Me.GridEX_Opps_MouseDown)
        AddHandler Me.GridEX_Opps.MouseMove, New MouseEventHandler(AddressOf Me.GridEX_Opps_MouseMove)
        AddHandler Me.GridEX_Opps.MouseHover, New System.EventHandler(AddressOf Me.GridEX_Opps_MouseHover)

        AddHandler GridEX_Opps.InitCustomEdit, New InitCustomEditEventHandler(AddressOf GridEX_Opps_InitCustomEdit)
        AddHandler GridEX_Opps.EndCustomEdit, New EndCustomEditEventHandler(AddressOf GridEX_Opps_EndCustomEdit)
        AddHandler GridEX_Opps.LinkClicked, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_Opps_LinkClicked)
        AddHandler GridEX_Opps.EditingCell, New EditingCellEventHandler(AddressOf GridEX_Opps_EditingCell)
        AddHandler GridEX_Opps.DeletingRecords, New CancelEventHandler(AddressOf GridEX_Opps_DeletingRecords)
        AddHandler GridEX_Opps.DoubleClick, New EventHandler(AddressOf GridEX_Opps_DoubleClick)


        AddHandler GridEX_Opps.CellUpdated, New ColumnActionEventHandler(AddressOf GridEX_Opps_CellUpdated)
        AddHandler GridEX_Opps.CellValueChanged, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_Opps_CellValueChanged)
        AddHandler GridEX_Opps.ColumnButtonClick, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_Opps_ColumnButtonClick)

        AddHandler GridEX_Opps.SortKeysChanged, New System.EventHandler(AddressOf GridEX_Opps_SortKeysChanged)
        AddHandler GridEX_Opps.ColumnHeaderClick, New ColumnActionEventHandler(AddressOf GridEX_Opps_ColumnHeaderClick)

        AddHandler GridEX_Opps.CurrentLayoutChanging, New CancelEventHandler(AddressOf GridEX_Files_CurrentLayoutChanging)

        AddHandler GridEX_Opps.SelectionChanged, New System.EventHandler(AddressOf Me.GridEX_Opps_SelectionChanged)

        AddHandler GridEX_Opps.ParseEditValue, New Janus.Windows.GridEX.ParseEditValueEventHandler(AddressOf GridEX_Opps_ParseEditValue)

        AddHandler GridEX_Opps.ApplyingFilter, New CancelEventHandler(AddressOf Me.GridEX_Opps_ApplyingFilter)
        AddHandler GridEX_Opps.DrawGridArea, New DrawGridAreaEventHandler(AddressOf GridEX_Opps_DrawGridArea)

        AddHandler GridEX_Opps.FormattingRow, New RowLoadEventHandler(AddressOf GridEX_Opps_FormattingRow)


        AddHandler GridEX_Opps.GroupsChanged, New GroupsChangedEventHandler(AddressOf GridEX_Opps_GroupsChanged)
        AddHandler GridEX_Opps.GroupsChanging, New GroupsChangingEventHandler(AddressOf GridEX_Opps_GroupsChanging)

    End Sub

    ''' <summary>
    ''' Removing a handler that is not attached does nothing, so this can run before the first
    ''' GridEXAddHandlers call as well as after it.
    ''' </summary>
    Public Sub GridEXRemoveHandlers()
        RemoveHandler Me.GridEX_Opps.MouseDown, New MouseEventHandler(AddressOf Me.GridEX_Opps_MouseDown)
        RemoveHandler Me.GridEX_Opps.MouseMove, New MouseEventHandler(AddressOf Me.GridEX_Opps_MouseMove)
        RemoveHandler Me.GridEX_Opps.MouseHover, New System.EventHandler(AddressOf Me.GridEX_Opps_MouseHover)

        RemoveHandler GridEX_Opps.InitCustomEdit, New InitCustomEditEventHandler(AddressOf GridEX_Opps_InitCustomEdit)
        RemoveHandler GridEX_Opps.EndCustomEdit, New EndCustomEditEventHandler(AddressOf GridEX_Opps_EndCustomEdit)
        RemoveHandler GridEX_Opps.LinkClicked, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_Opps_LinkClicked)
        RemoveHandler GridEX_Opps.EditingCell, New EditingCellEventHandler(AddressOf GridEX_Opps_EditingCell)
        RemoveHandler GridEX_Opps.DeletingRecords, New CancelEventHandler(AddressOf GridEX_Opps_DeletingRecords)
        RemoveHandler GridEX_Opps.DoubleClick, New EventHandler(AddressOf GridEX_Opps_DoubleClick)

        RemoveHandler GridEX_Opps.CellUpdated, New ColumnActionEventHandler(AddressOf GridEX_Opps_CellUpdated)
        RemoveHandler GridEX_Opps.CellValueChanged, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_Opps_CellValueChanged)
        RemoveHandler GridEX_Opps.ColumnButtonClick, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_Opps_ColumnButtonClick)

        RemoveHandler GridEX_Opps.SortKeysChanged, New System.EventHandler(AddressOf GridEX_Opps_SortKeysChanged)
        RemoveHandler GridEX_Opps.ColumnHeaderClick, New ColumnActionEventHandler(AddressOf GridEX_Opps_ColumnHeaderClick)

        RemoveHandler GridEX_Opps.CurrentLayoutChanging, New CancelEventHandler(AddressOf GridEX_Files_CurrentLayoutChanging)

        RemoveHandler GridEX_Opps.SelectionChanged, New System.EventHandler(AddressOf Me.GridEX_Opps_SelectionChanged)

        RemoveHandler GridEX_Opps.ParseEditValue, New Janus.Windows.GridEX.ParseEditValueEventHandler(AddressOf GridEX_Opps_ParseEditValue)

        RemoveHandler GridEX_Opps.ApplyingFilter, New CancelEventHandler(AddressOf Me.GridEX_Opps_ApplyingFilter)
        RemoveHandler GridEX_Opps.DrawGridArea, New DrawGridAreaEventHandler(AddressOf GridEX_Opps_DrawGridArea)

        RemoveHandler GridEX_Opps.FormattingRow, New RowLoadEventHandler(AddressOf GridEX_Opps_FormattingRow)


        RemoveHandler GridEX_Opps.GroupsChanged, New GroupsChangedEventHandler(AddressOf GridEX_Opps_GroupsChanged)
        RemoveHandler GridEX_Opps.GroupsChanging, New GroupsChangingEventHandler(AddressOf GridEX_Opps_GroupsChanging)

    End Sub

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' In the filter row the typed text is passed through as the converted value, so expressions
    ''' such as "&gt;=10" or "(1-5)" reach ApplyFilter as text instead of being parsed to the
    ''' column's data type; record rows keep the grid's normal parsing.
    ''' </summary>
    Private Sub GridEX_Opps_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs)

        If e.Row.RowType = RowType.FilterRow Then

            e.ConvertedValue = e.Value

        End If

    End Sub

    Private Sub GridEX_Opps_DrawGridArea(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.DrawGridAreaEventArgs)


        Try

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Fills the cell texts of a virtual-mode row by building a scratch opportunity row from the
    ''' live Act! record and copying its values, formatted per column, into the visible cells.
    ''' </summary>
    Public Sub PopulateGridExVirtualModeRow(ByVal VirtualRow As GridEXRow)

        ' A row with no bound data row has no GUID to look up, so it is left as it is.
        If VirtualRow.DataRow Is Nothing Then Exit Sub

        Dim oOpportunity As Act.Framework.Opportunities.Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, VirtualRow.DataRow.item("OPPORTUNITY OpportunityID"))
        Dim oDrV As DataRow = Nothing
        If Not oOpportunity Is Nothing Then

            ' NewRow only creates a row with the Opportunities table's schema and it is never
            ' added to that table, so it serves as a scratch row that
            ' PopulateOpportunityRowGridExMutable fills for this one opportunity.
            oDrV = Me.UsrViewOpportunityList.oDSOpportunities.Tables("Opportunities").NewRow()
            oDrV("OpportunityID") = VirtualRow.DataRow.item("OPPORTUNITY OpportunityID")
            Dim xrtf As New RichTextBox()

            ' Fills oDrV from the opportunity using a throwaway RichTextBox; the grid and the
            ' seven flags are passed through as given.
            Gallanex.Common.Classes.Opportunities.PopulateOpportunityRowGridExMutable(Me.HostFramework, oDrV, oOpportunity, _
            Me.UsrViewOpportunityList.usrGridExOpps.GridEX_Opps, String.Empty, _
            xrtf, True, True, True, True, True, True, True)



        End If

        Dim o As GridEXCell
        For Each o In VirtualRow.Cells
            ' Each cell has its own Try, so a failing conversion, or oDrV still being Nothing when
            ' no opportunity was found, only leaves that cell's text unchanged and the loop moves
            ' on to the next cell.
            Try
                If o.Column.Visible Then
                    If o.Column.Caption = "OpportunityID" Then
                        'Do Nothing
                    Else
                        ' The column FormatString becomes a composite format: "N2" gives "{0:N2}",
                        ' so 1234.5 shows as "1,234.50" under an en-US culture.
                        If Not o.Column.FormatString = String.Empty Then
                            o.Text = String.Format("{0:" & o.Column.FormatString & "}", oDrV.Item(o.Column.DataMember))
                        Else
                            o.Text = oDrV.Item(o.Column.DataMember).ToString
                        End If
                    End If

                    ' A second pass overrides the formatted text for columns whose stored values
                    ' need special display.
                    Select Case o.Column.Key
                        Case "OPPORTUNITY OpportunityID", "OpportunityID"
                            'Do Nothing

                        Case "ActualCloseDate"
                            ' These two exact texts are blanked, so a close date stored as either
                            ' one shows as an empty cell.
                            If o.Text = "12/31/9999" Then o.Text = ""
                            If o.Text = "1/1/9999" Then o.Text = ""

                        Case "ActivitiesOpenDuration"

                            ' The stored value is minutes: 90 becomes a TimeSpan of 1 hour 30
                            ' minutes, rendered with the column's FormatString; in VB an empty
                            ' string also compares equal to Nothing, so an empty result shows
                            ' "Error".
                            o.Text = Strings.TimeSpanToString(TimeSpan.FromMinutes(CDbl(o.Value)), o.Column.FormatString)
                            If o.Text = Nothing Then o.Text = "Error"

                        Case "ActivitiesClosedDuration"

                            o.Text = Strings.TimeSpanToString(TimeSpan.FromMinutes(CDbl(o.Value)), o.Column.FormatString)
                            If o.Text = Nothing Then o.Text = "Error"

                        Case Else

                    End Select
                End If

            Catch ex As Exception

            End Try

        Next

    End Sub


    ''' <summary>
    ''' Runs as the grid formats each row; only visible record rows that have a data row are
    ''' touched, and only the Text of their cells changes, never the Value.
    ''' </summary>
    Private Sub GridEX_Opps_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                If Not e.Row.DataRow Is Nothing Then
                    ' The inner Try logs under its own tag, so a failure while formatting cells
                    ' can be told apart in the log from one raised while reading the row's type or
                    ' data row.
                    Try
                        If e.Row.IsVisible Then

                            Dim oCell As Janus.Windows.GridEX.GridEXCell
                            For Each oCell In e.Row.Cells
                                ' The "AGE:" format strings are not .NET formats; each one picks
                                ' the interval passed to DateStrings.CalculateAge, which replaces
                                ' the date text with an age computed from the cell's date. DBNull
                                ' cells are skipped because CType to Date would throw on them.
                                If oCell.Column.Visible And (Not oCell.Value Is DBNull.Value) Then
                                    Select Case oCell.Column.FormatString
                                        Case "AGE:D"
                                            ' The third argument #1/1/1700# is passed unchanged to
                                            ' every CalculateAge call here.
                                            oCell.Text = DateStrings.CalculateAge(CType(oCell.Value, Date), DateStrings.AgeInterval.Days, #1/1/1700#)
                                        Case "AGE:M"
                                            oCell.Text = DateStrings.CalculateAge(CType(oCell.Value, Date), DateStrings.AgeInterval.Months, #1/1/1700#)
                                        Case "AGE:MD"
                                            oCell.Text = DateStrings.CalculateAge(CType(oCell.Value, Date), DateStrings.AgeInterval.MonthDays, #1/1/1700#)
                                        Case "AGE:Y"
                                            oCell.Text = DateStrings.CalculateAge(CType(oCell.Value, Date), DateStrings.AgeInterval.Years, #1/1/1700#)
                                        Case "AGE:YM"
                                            oCell.Text = DateStrings.CalculateAge(CType(oCell.Value, Date), DateStrings.AgeInterval.YearMonths, #1/1/1700#)
                                        Case "AGE:YMD"
                                            oCell.Text = DateStrings.CalculateAge(CType(oCell.Value, Date), DateStrings.AgeInterval.YMD, #1/1/1700#)
                                        Case Else
                                    End Select
                                End If

                                ' Same display rules as PopulateGridExVirtualModeRow, applied to
                                ' bound rows; the keyed lookups through e.Row.Cells reach the same
                                ' cell as oCell, since each case only runs when oCell's column has
                                ' that key.
                                If oCell.Column.Visible Then
                                    Select Case oCell.Column.Key
                                        Case "OPPORTUNITY OpportunityID", "OpportunityID"
                                            'Do Nothing
                                        Case "ActualCloseDate"
                                            If Not e.Row.Cells("ActualCloseDate") Is Nothing Then
                                                If Not e.Row.Cells("ActualCloseDate") Is Nothing Then
                                                    If e.Row.Cells("ActualCloseDate").Text = "12/31/9999" Or e.Row.Cells("ActualCloseDate").Text = "1/1/9999" Then
                                                        e.Row.Cells("ActualCloseDate").Text = ""
                                                    End If
                                                End If
                                            End If
                                        Case "ActivitiesOpenDuration"
                                            If Not e.Row.Cells("ActivitiesOpenDuration") Is Nothing Then
                                                ' DBNull durations are left as they are, since CDbl
                                                ' cannot convert them; a non-null value that formats
                                                ' to an empty string shows "Error".
                                                If Not e.Row.Cells("ActivitiesOpenDuration").Value Is DBNull.Value Then
                                                    e.Row.Cells("ActivitiesOpenDuration").Text = Strings.TimeSpanToString(TimeSpan.FromMinutes(CDbl(e.Row.Cells("ActivitiesOpenDuration").Value)), e.Row.Cells("ActivitiesOpenDuration").Column.FormatString)
                                                    If e.Row.Cells("ActivitiesOpenDuration").Text = Nothing Then e.Row.Cells("ActivitiesOpenDuration").Text = "Error"
                                                End If
                                            End If

                                        Case "ActivitiesClosedDuration"
                                            If Not e.Row.Cells("ActivitiesClosedDuration") Is Nothing Then
                                                If Not e.Row.Cells("ActivitiesClosedDuration").Value Is DBNull.Value Then
                                                    e.Row.Cells("ActivitiesClosedDuration").Text = Strings.TimeSpanToString(TimeSpan.FromMinutes(CDbl(e.Row.Cells("ActivitiesClosedDuration").Value)), e.Row.Cells("ActivitiesClosedDuration").Column.FormatString)
                                                    If e.Row.Cells("ActivitiesClosedDuration").Text = Nothing Then e.Row.Cells("ActivitiesClosedDuration").Text = "Error"
                                                End If
                                            End If

                                        Case Else

                                    End Select
                                End If

                            Next
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "GridEX_Opps_FormattingRow:DataRow Not Null")
                    End Try
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_FormattingRow")

        End Try

    End Sub

    ''' <summary>
    ''' Each column move writes the whole layout to a file chosen by view mode (AppLayoutFolder plus
    ''' xmlFileNameCurrentLayout for the parent's EntityViewMode), so each mode keeps its own saved
    ''' layout.
    ''' </summary>
    Private Sub GridEX_Opps_ColumnMoved(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_Opps.ColumnMoved
        'Save layouts
        Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(UsrViewOpportunityList.EntityViewMode.ToString), UsrViewOpportunityList.usrGridExOpps.GridEX_Opps)
    End Sub

    ''' <summary>
    ''' Same layout save as GridEX_Opps_ColumnMoved, run after a column is auto-sized.
    ''' </summary>
    Private Sub GridEX_Opps_ColumnAutoSize(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_Opps.ColumnAutoSize
        'Save layouts
        Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(UsrViewOpportunityList.EntityViewMode.ToString), UsrViewOpportunityList.usrGridExOpps.GridEX_Opps)
    End Sub

    ''' <summary>
    ''' Same layout save again, run from the SizingColumn event.
    ''' </summary>
    Private Sub GridEX_Opps_SizingColumn(ByVal sender As Object, ByVal e As SizingColumnEventArgs) Handles GridEX_Opps.SizingColumn
        'Save layouts
        Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesOLP.AppLayoutFolder & PreferencesOLP.xmlFileNameCurrentLayout(UsrViewOpportunityList.EntityViewMode.ToString), UsrViewOpportunityList.usrGridExOpps.GridEX_Opps)
    End Sub

    ''' <summary>
    ''' Only right-clicks are handled; the grid area under the pointer decides which menu, if any,
    ''' opens.
    ''' </summary>
    Private Sub GridEX_Opps_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try

            If e.Button = MouseButtons.Right Then

                Select Case Me.GridEX_Opps.HitTest(e.X, e.Y)
                    ' A right-click on a record row does nothing here.
                    Case GridArea.Record
                    Case GridArea.ColumnHeader
                        ' Stored in the shared field before the column menu opens, so it names the
                        ' clicked column while that menu is showing.
                        CurrentGridEXColumn = Me.GridEX_Opps.ColumnFromPoint(e.X, e.Y)
                        ' The menu text offers the opposite of the current state: with
                        ' ColumnAutoResize on, it offers to turn it off, and the other way round.
                        If Me.GridEX_Opps.ColumnAutoResize Then
                            Me.UsrViewOpportunityList.mnuColumnsAutoFit.Text = "Turn Auto-Fit OFF"
                        Else
                            Me.UsrViewOpportunityList.mnuColumnsAutoFit.Text = "Turn Auto-Fit ON (No Scroll)"
                        End If

                        ' FrozenColumns counts columns from the left, and a column is frozen when
                        ' its zero-based Position is below that count. With 3 frozen columns,
                        ' Position 2 gives 3 >= 3 and "UnFreeze Columns", while Position 3 gives 3
                        ' >= 4, which is false, and "Freeze Column".
                        If Me.GridEX_Opps.FrozenColumns >= (CurrentGridEXColumn.Position + 1) Then
                            Me.UsrViewOpportunityList.mnuColumnsFrozen.Text = "UnFreeze Columns"
                        Else
                            Me.UsrViewOpportunityList.mnuColumnsFrozen.Text = "Freeze Column"
                        End If

                        Me.UsrViewOpportunityList.ContextMenuColumns.Show(Me)
                    Case Else
                        ' Any other area shows the Act! context menu only while the grid's
                        ' EditMode is EditOn; SetMenuConditions runs before Show so the parent can
                        ' adjust the menu first.
                        If Me.GridEX_Opps.EditMode = EditMode.EditOn Then
                            Me.UsrViewOpportunityList.UiCommandManager1.SetContextMenu(Me.GridEX_Opps, Me.UsrViewOpportunityList.ContextMenuACT)
                            Me.UsrViewOpportunityList.SetMenuConditions()
                            Me.UsrViewOpportunityList.ContextMenuACT.Show(Me)
                        End If
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_MouseDown")
        End Try
    End Sub

    Private Sub GridEX_Opps_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub GridEX_Opps_EditingCell2(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles GridEX_Opps.EditingCell
        Dim s As String = ""

    End Sub

    Private Sub GridEX_Opps_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Opps.Enter
        Dim s As String = ""
    End Sub

    Private Sub GridEX_Opps_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Opps.GotFocus

        Dim s As String = ""
    End Sub

    Private Sub GridEX_Opps_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX_Opps.KeyDown

        ' Ctrl+C puts the grid's GetClipString text on the clipboard.
        If e.KeyCode = Keys.C AndAlso e.Control Then Clipboard.SetDataObject(Me.GridEX_Opps.GetClipString())

    End Sub

    Private Sub GridEX_Opps_GroupsChanged(ByVal sender As Object, ByVal e As GroupsChangedEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_GroupsChanged")
        End Try
    End Sub

    Private Sub GridEX_Opps_GroupsChanging(ByVal sender As Object, ByVal e As GroupsChangingEventArgs)
        Dim shere As String = "DD"
    End Sub

    Private Sub GridEX_Opps_SelectionChanged2(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Opps.SelectionChanged
        ' With editing switched off, the current column is cleared on every selection change, so
        ' the selected row has no current cell.
        If Me.GridEX_Opps.AllowEdit = InheritableBoolean.False Then
            Me.GridEX_Opps.CurrentColumn = Nothing
        End If
    End Sub

    Private Sub GridEX_Opps_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_Opps.TextChanged
        Dim s As String = ""
    End Sub
    Private Sub GridEX_Opps_ApplyingFilter(ByVal sender As Object, ByVal e As CancelEventArgs) Handles GridEX_Opps.ApplyingFilter
        ' Only reacts when the grid's Row is -2, the same value ApplyFilter assigns before writing
        ' filter text back; then the filter is rebuilt from the filter row's text.
        If CType(sender, Janus.Windows.GridEX.GridEX).Row = -2 Then
            ApplyFilter(Me.GridEX_Opps)
        End If
    End Sub

    Private Sub GridEX_Opps_CurrentCellChanging(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.CurrentCellChangingEventArgs) Handles GridEX_Opps.CurrentCellChanging
        ' Returns when the grid has no current row, since reading RowType on Nothing would fail.
        If CType(sender, Janus.Windows.GridEX.GridEX).GetRow Is Nothing Then Return
        ' Moving the current cell while in the filter row applies the filter, so leaving a filter
        ' cell takes effect without pressing Enter.
        If CType(sender, Janus.Windows.GridEX.GridEX).GetRow.RowType = RowType.FilterRow Then
            ApplyFilter(Me.GridEX_Opps)
        End If
    End Sub

    ''' <summary>
    ''' The custom editor is only offered for record rows whose GUID still resolves to an
    ''' opportunity; otherwise a message is shown and e.EditControl is left unset.
    ''' </summary>
    Private Sub GridEX_Opps_InitCustomEdit(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)
        Try
            If e.Row.RowType = RowType.Record Then
                ' sender is used late-bound as Object: GetRow(sender.row) is the grid's current
                ' row, and its data row supplies the GUID.
                Dim oOpportunity As Act.Framework.Opportunities.Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
                If oOpportunity Is Nothing Then
                    MessageBox.Show("Could not find opportunity.", "Impact - Opportunity Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' The shared editor is handed out without its toolbar; its content is read back in
                ' GridEX_Opps_EndCustomEdit.
                ursRTFEditor.ToolbarVisible = False
                e.EditControl = ursRTFEditor
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_InitCustomEdit")
        Finally

        End Try

    End Sub

    Private Sub GridEX_Opps_EndCustomEdit(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs)
        Try

            ' A custom edit in the filter row is committed with UpdateData so the typed value
            ' lands in the filter cell; no opportunity is touched.
            If e.Row.RowType = RowType.FilterRow Then
                CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()
            End If

            If e.Row.RowType = RowType.Record Then

                Dim oOpportunity As Act.Framework.Opportunities.Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))

                If oOpportunity Is Nothing Then
                    MessageBox.Show("Could not find opportunity.", "Impact - Opportunity Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Only the current row's cell text is set from the editor's RTF; the fetched
                ' opportunity serves just to confirm that it still exists.
                GridEX_Opps.GetRow(GridEX_Opps.Row).Cells(e.Column).Text = ursRTFEditor.TextRTF

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_EndCustomEdit")
        Finally
        End Try
    End Sub

    Private Sub GridEX_Opps_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Extends a multiple selection while the left button is held over rows. Positions are
        ' added only when 0 or above and when more than one row is already selected; rows already
        ' selected are skipped.
        If Me.GridEX_Opps.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim grid As Janus.Windows.GridEX.GridEX = CType(sender, Janus.Windows.GridEX.GridEX)
                Dim pos As Integer = grid.RowPositionFromPoint(e.X, e.Y)
                If pos >= 0 Then
                    Dim check As Boolean = True
                    For Each item As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Opps.SelectedItems
                        If item.Position = pos Then check = False
                    Next
                    If check And Me.GridEX_Opps.SelectedItems.Count > 1 Then
                        Me.GridEX_Opps.SelectedItems.Add(CInt(pos))
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Picks an action from the clicked cell's text in a fixed order: web address, e-mail address,
    ''' existing file, existing folder, then the column's DataMember for related-record lookups. The
    ''' first match runs and the method exits.
    ''' </summary>
    Private Sub GridEX_Opps_LinkClicked(ByVal sender As Object, ByVal e As ColumnActionEventArgs)
        Dim strLink As String
        Dim cContact As Act.Framework.Contacts.Contact
        Dim oOpportunity As Act.Framework.Opportunities.Opportunity
        Dim oOpportunities As Act.Framework.Opportunities.OpportunityList
        Dim oContacts As Act.Framework.Contacts.ContactList


        Try
            ' The text comes from the current row's data under the clicked column's DataMember,
            ' not from the cell's display text, so text changed in FormattingRow does not affect
            ' it.
            strLink = sender.GetRow(sender.row).datarow.item(e.Column.DataMember.ToString).ToString


            ' Only texts containing "WWW" in any case are tried as web links; one that
            ' TryGetWebUri rejects falls through to the later checks, so a rejected text that also
            ' contains "@" ends up in the e-mail branch.
            If strLink.ToUpper.IndexOf("WWW") = -1 Then
                'Do Nothing
            Else
                Dim webUri As Uri = Nothing
                If TryGetWebUri(strLink, webUri) Then
                    System.Diagnostics.Process.Start(webUri.AbsoluteUri)
                    Exit Sub
                End If
            End If
            If strLink.IndexOf("@") = -1 Then
                'Do Nothing
            Else
                ' With Act! e-mail available, a draft is opened for the contact returned by
                ' GetOpportunityContact, not for the clicked address; otherwise the clicked text
                ' is handed to the shell as a mailto: link.
                If ActEnvironment.CanEmail = True Then
                    oOpportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
                    cContact = Gallanex.Common.Classes.Opportunities.GetOpportunityContact(Me.HostApplication, Me.HostFramework, oOpportunity, True)
                    CreateEmailDraft(cContact)
                Else
                    strLink = "mailto:" & strLink
                    System.Diagnostics.Process.Start(strLink)
                End If
                Exit Sub
            End If


            ' Paths are opened only when they exist on disk; Process.Start lets the shell choose
            ' the program or open the folder.
            If System.IO.File.Exists(strLink) Then System.Diagnostics.Process.Start(strLink) : Exit Sub
            If System.IO.Directory.Exists(strLink) Then System.Diagnostics.Process.Start(strLink) : Exit Sub

            ' Contact and company name columns fetch the opportunity as a list so that an empty
            ' result can be reported to the user; the later branches fetch a single opportunity
            ' and pass it on.
            If e.Column.DataMember.Contains("ContactNames") Or e.Column.DataMember.Contains("CompanyNames") Then
                oOpportunities = Gallanex.Common.Classes.Opportunities.GetOpportunityListByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
                If oOpportunities.Count = 0 Then
                    MessageBox.Show("Could not find opportunity." & Chr(13) & "It may have been removed or cleared.", "Impact - Opportunity Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' Only the first opportunity in the list is passed on.
                    oContacts = Gallanex.Common.Classes.Opportunities.GetOpportunityContacts(Me.HostApplication, Me.HostFramework, oOpportunities.Item(0), True)
                End If

                Exit Sub
            End If

            If e.Column.DataMember.ToString = "AssociatedGroups" Then
                oOpportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
                Gallanex.Common.Classes.Opportunities.GetOpportunityGroups(Me.HostApplication, Me.HostFramework, oOpportunity, True)
                Exit Sub
            End If

            If e.Column.DataMember.ToString = "AssociatedCompanies" Then
                oOpportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
                Gallanex.Common.Classes.Opportunities.GetOpportunityCompanies(Me.HostApplication, Me.HostFramework, oOpportunity, True)
                Exit Sub
            End If

            If e.Column.DataMember.ToString.ToUpper = "OPPORTUNITY COMPANY" Then
                oOpportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
                Gallanex.Common.Classes.Opportunities.GetOpportunityContactCompanies(Me.HostApplication, Me.HostFramework, oOpportunity, True)
                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_LinkClicked")
        End Try
    End Sub

    Private Shared Function TryGetWebUri(ByVal link As String, ByRef webUri As Uri) As Boolean
        Dim candidate As String = link.Trim()
        If candidate.IndexOf("://", StringComparison.Ordinal) = -1 Then candidate = "http://" & candidate
        If Not Uri.TryCreate(candidate, UriKind.Absolute, webUri) Then Return False
        Return (webUri.Scheme = Uri.UriSchemeHttp OrElse webUri.Scheme = Uri.UriSchemeHttps) AndAlso webUri.UserInfo = String.Empty
    End Function

    Private Sub CreateEmailDraft(ByVal cContact As Act.Framework.Contacts.Contact)
        Me.HostApplication.UIEmailManager.CreateEmailDraft(cContact, "")
    End Sub

    ''' <summary>
    ''' Lets the grid delete rows only when the parent's DeleteOpportunities returns True for this
    ''' grid; any other result, including an exception, cancels the deletion so the rows stay.
    ''' </summary>
    Private Sub GridEX_Opps_DeletingRecords(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try

            If Me.UsrViewOpportunityList.DeleteOpportunities(CType(sender, Janus.Windows.GridEX.GridEX)) = True Then
                e.Cancel = False
            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            MessageBox.Show("GridEX_Opps_DeletingRecords")
            e.Cancel = True

        End Try
    End Sub
    ''' <summary>
    ''' Sets up how a column may be edited, each time an edit starts, from the Act! column name in
    ''' its Tag. The value-list keys set here must match what GridEX_Opps_CellUpdated reads:
    ''' manager, process and stage are matched back by display text, while status is read back by
    ''' its key "0" to "3".
    ''' </summary>
    Private Sub GridEX_Opps_EditingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Try


            Dim ColumnEntityID As String = String.Empty
            ' Only a MutableEntityFieldDescriptor tag supplies a column name; any other tag leaves
            ' the name empty.
            If TypeOf (e.Column.Tag) Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                Dim fdcol As MutableEntities.MutableEntityFieldDescriptor = CType(e.Column.Tag, MutableEntities.MutableEntityFieldDescriptor)
                ColumnEntityID = fdcol.ColumnName
            End If
            If TypeOf (e.Column.Tag) Is Act.Framework.Database.FieldDescriptor Then
            End If
            Dim p As Act.Framework.PickLists.PickList = Nothing
            Select Case ColumnEntityID
                Case String.Empty

                    ' Columns without a field descriptor tag cannot be edited.
                    e.Column.EditType = EditType.NoEdit
                '** Date Columns
                Case "OPENDATE"
                    e.Column.EditType = EditType.CalendarCombo
                Case "ESTIMATEDCLOSEDATE"
                    e.Column.EditType = EditType.CalendarCombo
                Case "ISPRIVATE"
                    e.Column.EditType = EditType.CheckBox
                Case "PROBABILITYPCT"
                    e.Column.EditType = EditType.Slider

                Case "MANAGERUSERNAME"
                    ' Users are listed by DisplayName with keys counting up from 1, and the list
                    ' is rebuilt on every edit so it reflects the current set of users.
                    e.Column.HasValueList = True
                    e.Column.LimitToList = True

                    Dim od As GridEXValueListItemCollection = e.Column.ValueList
                    od.Clear()
                    Dim i As Integer = 1
                    For Each u As Act.Framework.Users.User In HostFramework.Users.Users

                        od.Add(New GridEXValueListItem(i, u.DisplayName))
                        i += 1
                    Next

                    e.Column.EditType = EditType.DropDownList
                    e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.DisplayText
                    e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text


                Case "PROCESS"
                    ' Processes are listed by Name in the same way, keys counting up from 1.
                    e.Column.HasValueList = True
                    e.Column.LimitToList = True

                    Dim od As GridEXValueListItemCollection = e.Column.ValueList
                    od.Clear()
                    Dim i As Integer = 1
                    For Each k As Act.Framework.Opportunities.Process In Me.HostFramework.StageManager.Processes
                        od.Add(New GridEXValueListItem(i, k.Name))
                        i += 1
                    Next

                    e.Column.EditType = EditType.DropDownList
                    e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.DisplayText
                    e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text

                Case "STAGE"

                    ' The stage list depends on this row's opportunity: only stages of the process
                    ' that its current stage belongs to are offered.
                    Dim sOpportunity As Act.Framework.Opportunities.Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))


                    e.Column.HasValueList = True
                    e.Column.LimitToList = True

                    Dim od As GridEXValueListItemCollection = e.Column.ValueList
                    od.Clear()
                    Dim i As Integer = 1
                    For Each k As Act.Framework.Opportunities.Stage In sOpportunity.Stage.Process
                        od.Add(New GridEXValueListItem(i, k.Name))
                        i += 1
                    Next

                    e.Column.EditType = EditType.DropDownList
                    e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.DisplayText
                    e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text

                Case "STATUSNUM"
                    e.Column.HasValueList = True
                    e.Column.LimitToList = True

                    Dim od As GridEXValueListItemCollection = e.Column.ValueList
                    od.Clear()

                    ' The four statuses get fixed keys 0 to 3 with the database's preferred
                    ' display strings; GridEX_Opps_CellUpdated maps the same keys back to
                    ' OpportunityStatus.
                    Dim sOpen As String = Me.HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Open)
                    Dim sWon As String = Me.HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Won)
                    Dim sLost As String = Me.HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Lost)
                    Dim sDead As String = Me.HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Inactive)

                    od.Add(New GridEXValueListItem(0, sOpen))
                    od.Add(New GridEXValueListItem(1, sWon))
                    od.Add(New GridEXValueListItem(2, sLost))
                    od.Add(New GridEXValueListItem(3, sDead))
                    e.Column.EditType = EditType.DropDownList

                    e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.DisplayText
                    e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text

                Case Else
                    'Picklist values
                    If CType(e.Column.Tag, MutableEntities.MutableEntityFieldDescriptor).IsReadOnly Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Pick lists are looked up using the column's Tag as the key; when none
                    ' matches, the column becomes a plain text box.
                    p = Me.HostFramework.PickLists.GetPickLists().Item(e.Column.Tag)
                    If Not p Is Nothing Then

                        e.Column.EditType = EditType.TextBox
                        e.Column.HasValueList = True
                        e.Column.LimitToList = True

                        Dim od As GridEXValueListItemCollection = e.Column.ValueList

                        od.Clear()

                        If Not p Is Nothing Then
                            For index As Integer = 0 To p.Items.Count - 1
                                od.Add(New GridEXValueListItem(index, p.Items(index).Value))
                            Next
                        End If

                    Else
                        e.Column.EditType = EditType.TextBox
                    End If

            End Select

            ' For pick-list columns the value list is rebuilt after the Select, with each item's
            ' value as both key and text, LimitToList off and a Combo editor, so users can pick a
            ' listed value or type their own; this replaces what the Case Else block set up.
            If Not p Is Nothing Then
                If Not e.Column.HasValueList Then e.Column.HasValueList = True

                If e.Column.LimitToList Then e.Column.LimitToList = False
                Dim od As GridEXValueListItemCollection = e.Column.ValueList

                od.Clear()

                For index As Integer = 0 To p.Items.Count - 1
                    od.Add(New GridEXValueListItem(p.Items(index).Value, p.Items(index).Value))
                Next


                If Not e.Column.EditType = EditType.Combo Then e.Column.EditType = EditType.Combo
                If Not e.Column.CompareTarget = ColumnCompareTarget.DisplayText Then e.Column.CompareTarget = ColumnCompareTarget.DisplayText
                If Not e.Column.DefaultGroupInterval = GroupInterval.Text Then e.Column.DefaultGroupInterval = GroupInterval.Text

            End If

        Catch ex As Exception
            ' Any failure while preparing the editor shows a message and cancels the edit.
            MessageBox.Show("Due to a limitation in ACT! this field could not be edited. #EditCell 45")
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes an edited cell back to its opportunity and saves it with one Update call.
    ''' </summary>
    Private Overloads Sub GridEX_Opps_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        'get resources
        Dim uoOpportunity As Act.Framework.Opportunities.Opportunity
        Try


            ' The ISCLEARED and ISPRIVATE check-box columns are left to
            ' GridEX_Opps_CellValueChanged.
            If "ISCLEARED,ISPRIVATE".IndexOf(e.Column.Key.ToUpper) <> -1 Then Exit Sub

            uoOpportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))


            'we are updating via the CellUpdate
            Dim ColumnEntityID As String = CType(e.Column.Tag, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ColumnName
            ' The Tag is cast directly, so a column without a MutableEntityFieldDescriptor ends in
            ' the outer Catch and is only logged.
            Select Case ColumnEntityID
                Case "OPENDATE"
                    ' A cleared date is not written back: the cell gets the opportunity's current
                    ' date again, as both value and short-date text, so the stored date cannot be
                    ' emptied from the grid.
                    If Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value Is DBNull.Value Then
                        Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value = uoOpportunity.OpenDate
                        Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Text = uoOpportunity.OpenDate.ToShortDateString()
                    Else
                        uoOpportunity.OpenDate = CType(Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value, Date)
                    End If
                Case "ESTIMATEDCLOSEDATE"
                    If Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value Is DBNull.Value Then
                        Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value = uoOpportunity.EstimatedCloseDate
                        Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Text = uoOpportunity.EstimatedCloseDate.ToShortDateString()
                    Else
                        uoOpportunity.EstimatedCloseDate = CType(Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value, DateTime)
                    End If


                Case "MANAGERUSERNAME"
                    ' The user whose DisplayName equals the chosen text becomes record manager; if
                    ' no user matches, the manager stays as it was.
                    For Each us As Act.Framework.Users.User In HostFramework.Users.Users
                        If us.DisplayName = Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Text Then
                            uoOpportunity.SetRecordManager(us)
                            Exit For
                        End If
                    Next

                Case "PROCESS"
                    ' Picking a process moves the opportunity to that process's first stage.
                    For Each k As Act.Framework.Opportunities.Process In Me.HostFramework.StageManager.Processes
                        If k.Name = Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Text Then
                            uoOpportunity.Stage = k.Stages.Item(0)
                            Exit For
                        End If
                    Next

                Case "STAGE"

                    ' Only stages in the opportunity's current process are searched, matching the
                    ' list offered in GridEX_Opps_EditingCell.
                    For Each s As Act.Framework.Opportunities.Stage In uoOpportunity.Stage.Process
                        If s.Name = Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Text Then
                            uoOpportunity.Stage = s
                            Exit For
                        End If
                    Next

                Case "STATUSNUM"

                    ' The key from the status value list decides the new status; any value other
                    ' than "0" to "3" leaves the status unchanged.
                    Dim sStatusnum As String = Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value.ToString

                    Select Case sStatusnum
                        Case "0"
                            uoOpportunity.Status = OpportunityStatus.Open
                        Case "1"
                            uoOpportunity.Status = OpportunityStatus.Won
                        Case "2"
                            uoOpportunity.Status = OpportunityStatus.Lost
                        Case "3"
                            uoOpportunity.Status = OpportunityStatus.Inactive
                    End Select

                Case Else
                    Try
                        ' Other fields are written through their descriptor with the cell's raw
                        ' value; a rejected value shows the column name and the error, and the
                        ' Update below still runs.
                        CType(e.Column.Tag, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(uoOpportunity, Me.GridEX_Opps.GetRow(Me.GridEX_Opps.Row).Cells(e.Column).Value)

                    Catch ex As Exception
                        MessageBox.Show("Error updating field: " & CType(e.Column.Tag, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ColumnName & _
                        Chr(13) & "Message: " & ex.Message, "Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
            End Select

            ' Saves all changes made above, then resets SkipRefresh so the parent may refresh
            ' again.
            uoOpportunity.Update()
            Me.UsrViewOpportunityList.SkipRefresh = False

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_CellUpdated")


        End Try

    End Sub

    Private Overloads Sub GridEX_Opps_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        'get resources
        Dim bDoUpdate As Boolean
        Dim oActivities As Act.Framework.Activities.ActivityList
        Dim oFDActivity As Act.Framework.Activities.ActivityFieldDescriptor
        Try
            ' Only the ISCLEARED and ISPRIVATE columns, which GridEX_Opps_CellUpdated skips, are
            ' handled here.
            If "ISCLEARED,ISPRIVATE".IndexOf(e.Column.Key.ToUpper) = -1 Then Exit Sub

            Me.UsrViewOpportunityList.SkipRefresh = True
            bDoUpdate = False

            oFDActivity = HostFramework.Activities.GetFieldDescriptor(e.Column.Key)

            oActivities = Nothing

            If oActivities.Count = 0 Then
                MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Opportunity Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Select Case oFDActivity.Name.ToUpper
                Case "ISCLEARED"

                    ' Each column is toggled against the activity's current state rather than set
                    ' from the cell value; clearing and un-clearing go through the UI activity
                    ' manager, and bDoUpdate marks that a save and a list refresh are needed.
                    If Not oActivities(0).IsCleared Then
                        Me.HostApplication.UIActivityManager.ClearActivity(oActivities(0))
                        bDoUpdate = True
                    Else
                        Me.HostApplication.UIActivityManager.UnClearActivity(oActivities(0))
                        bDoUpdate = True
                    End If
                Case "ISPRIVATE"

                    If Not oActivities(0).IsPrivate Then
                        oActivities(0).IsPrivate = True
                        bDoUpdate = True
                    Else
                        oActivities(0).IsPrivate = False
                        bDoUpdate = True
                    End If

            End Select

            ' Order: save the activity, lower SkipRefresh, then ask the parent to refresh the
            ' list.
            If bDoUpdate = True Then
                bDoUpdate = False
                oActivities(0).Update()
                Me.UsrViewOpportunityList.SkipRefresh = False
                Me.UsrViewOpportunityList.RefreshOpportunityListPlus()

            End If
            Me.UsrViewOpportunityList.SkipRefresh = False

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_Opps_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With three rows selected the label reads "Selected 3"; SetMenuConditions then lets the
        ' parent adjust its menus for the new selection.
        Me.UsrViewOpportunityList.lblSelectedText.Text = "Selected " & Me.GridEX_Opps.SelectedItems.Count.ToString

        Me.UsrViewOpportunityList.SetMenuConditions()
    End Sub

    Private Sub GridEX_Opps_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            Dim r As Integer
            If Not sender.GetRow(sender.row).datarow Is Nothing Then
                ' Pending cell edits are committed with UpdateData before the current row is
                ' inspected or moved.
                CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()

                ' When the current row belongs to the "Products" table, the current row is moved
                ' up one position at a time until it reaches a row from the "Opportunities" table,
                ' whose GUID is then used; the counter stops the walk after 10000 steps.
                If sender.GetRow(sender.row).datarow.dataView.Table.TableName = "Products" Then
                    r = 0
                    Do While Not (sender.GetRow(sender.row).datarow.dataView.Table.TableName = "Opportunities")
                        sender.Row = sender.Row - 1
                        r += 1
                        If r = 10000 Then Exit Do
                    Loop
                End If
                UsrViewOpportunityList.EditOpportunity(sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_DoubleClick")
        End Try


    End Sub
    Private Overloads Sub GridEX_Opps_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        Try

            If Not sender.GetRow(sender.row).datarow Is Nothing Then
                ' A column button opens the same editor as a double-click, without the UpdateData
                ' call or the walk up from a Products row.
                UsrViewOpportunityList.EditOpportunity(sender.GetRow(sender.row).datarow.item("OPPORTUNITY OpportunityID"))
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Tasks_DoubleClick")
        End Try


    End Sub

    Private Sub GridEX_Files_CurrentLayoutChanging(ByVal sender As Object, ByVal e As CancelEventArgs)
        ' Before the grid switches layouts, the outgoing layout is updated with the grid's current
        ' settings; nothing happens when no layout is current.
        If Not GridEX_Opps.CurrentLayout Is Nothing Then GridEX_Opps.CurrentLayout.Update()
    End Sub
#End Region

#Region "ColorRules"


    ''' <summary>
    ''' Sets or removes a background-color rule for each selected opportunity by editing the shared
    ''' rules table, then saves it and has the parent rebind the grid colors.
    ''' </summary>
    Public Sub GridExApplyOpportunityIDColorRule(ByVal ColorArgbString As String)
        Dim OpportunityID As String
        Dim Row1 As DataRow
        Dim i As GridEXSelectedItem
        Dim oDrNew As DataRow
        Dim GXRow As GridEXRow
        Try

            ' This one value is turned into "-1" (VB converts the integer to a string), so it acts
            ' as "remove the color": existing rules are deleted and no new one is added.
            If ColorArgbString = "-16777216" Then ColorArgbString = -1


            UsrViewOpportunityList.ContextMenuACT.Close()
            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
            oProgressBar.Text = "Impact - Opportunity Plus"
            ' Maximum equals the number of selected items and the bar advances only while visible;
            ' with 200 or fewer selected items it stays hidden, and Application.DoEvents still
            ' lets pending UI messages run before the loop.
            oProgressBar.ProgressBar1.Maximum = GridEX_Opps.SelectedItems.Count
            oProgressBar.ProgressBar1.Value = 0


            If GridEX_Opps.SelectedItems.Count > 200 Then
                oProgressBar.Visible = True
                oProgressBar.Show()
                oProgressBar.Refresh()
            End If
            Application.DoEvents()


            For Each i In GridEX_Opps.SelectedItems

                If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                ' Only record rows are colored; other selected item types are skipped.
                If i.RowType = RowType.Record Then
                    GXRow = i.GetRow
                    OpportunityID = GXRow.DataRow.Item("OPPORTUNITY OpportunityID").ToString

                    'Delete Any existing
                    For Each Row1 In oDSOpportunityID.Tables("Rules").Rows
                        ' Only the first rule with this GUID is removed, and the loop exits right
                        ' away, which is also required because removing from Rows while a For Each
                        ' enumerates it would throw on the next step.
                        If Row1.Item("Value1").ToString = OpportunityID Then
                            oDSOpportunityID.Tables("Rules").Rows.Remove(Row1)
                            Exit For
                        End If
                    Next


                    If Not ColorArgbString = "-1" Then
                        'Create New Item
                        oDrNew = oDSOpportunityID.Tables("Rules").NewRow

                        ' New rule fields: Key and Column2 name the GUID column, Value1 holds the
                        ' GUID, ConditionOperator is stored as code 8 and FilterType as "GUID";
                        ' font and fore color are fixed, and only the back color comes from the
                        ' argument.
                        oDrNew.Item("AllowMerge") = True
                        oDrNew.Item("Column2") = "OPPORTUNITY OpportunityID"
                        oDrNew.Item("ConditionOperator") = 8
                        oDrNew.Item("isEnabled") = True
                        oDrNew.Item("FormatStyle_Appearance") = "Empty"
                        oDrNew.Item("FormatStyle_BackColor") = ColorArgbString
                        oDrNew.Item("FormatStyle_BackColorGradient") = "0"
                        oDrNew.Item("FormatStyle_BackgroundGradientMode") = 0
                        oDrNew.Item("FormatStyle_Blend") = -1
                        oDrNew.Item("FormatStyle_BlendGradient") = -1
                        oDrNew.Item("FormatStyle_Font") = "Arial"
                        oDrNew.Item("FormatStyle_FontSize") = 8

                        oDrNew.Item("FormatStyle_FontBold") = False
                        oDrNew.Item("FormatStyle_FontItalic") = False
                        oDrNew.Item("FormatStyle_FontStrikeout") = False
                        oDrNew.Item("FormatStyle_FontUnderline") = False

                        oDrNew.Item("FormatStyle_ForeColor") = "-16777216"
                        oDrNew.Item("FormatStyle_Key") = ""
                        oDrNew.Item("Key") = "OPPORTUNITY OpportunityID"
                        oDrNew.Item("Value1") = OpportunityID
                        oDrNew.Item("Value2") = ""
                        oDrNew.Item("FilterType") = "GUID"

                        oDSOpportunityID.Tables("Rules").Rows.Add(oDrNew)
                    End If
                End If
            Next

            ' All rows are marked unchanged before the table is written out.
            oDSOpportunityID.Tables("Rules").AcceptChanges()


            oProgressBar.Close()
            ' Written with its schema so the file can be read back with its column types; the
            ' first write runs even when no rules remain, so removing the last color also empties
            ' the saved file.
            oDSOpportunityID.WriteXml(PreferencesOLP.xmlFileNameOpportunityID, XmlWriteMode.WriteSchema)
            If Not oDSOpportunityID.Tables("Rules").Rows.Count = 0 Then
                oDSOpportunityID.WriteXml(PreferencesOLP.xmlFileNameOpportunityID, XmlWriteMode.WriteSchema)
            End If

            ' The parent rebinds the grid's colors from the color-rules file, with True passed as
            ' the second argument.
            UsrViewOpportunityList.BindColorsGridEx(PreferencesOLP.xmlFileNameColorRules, True)

        Catch ex As Exception
            LogError.Write(ex, "GridExApplyOpportunityIDColorRule")
        End Try


    End Sub
#End Region

#Region "SortChanged"
    Sub GridEX_Opps_ColumnHeaderClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    End Sub


    Public Sub GridEX_Opps_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try


        Catch ex As Exception
            LogError.Write(ex, "GridEX_Opps_SortKeysChanged")

        End Try


    End Sub

#End Region

#Region "GridEX_Filter"

    ''' <summary>
    ''' Turns the filter row into one GridEXFilterCondition. Each visible filter cell is split into
    ''' parts, and each part becomes a row in dtFilter with an operator code chosen by its prefix.
    ''' Existing filters are then removed and a condition is built per row. Each part is also
    ''' written back to the filter row in normalized form, and the combined condition is applied to
    ''' the root table.
    ''' </summary>
    Public Shared Sub ApplyFilter(ByRef mGrid As Janus.Windows.GridEX.GridEX)

        ' Scratch table with one row per filter part: fieldname is the column key, fieldvalue and
        ' fieldvalue2 the operands, operator a numeric code later cast to ConditionOperator,
        ' operatorCondition AND or OR, and EditType the column's edit type name.
        Dim dtFilter As New DataTable
        Dim dcFieldname As DataColumn
        Dim dcOperator As DataColumn
        Dim dcFieldValue As DataColumn
        Dim dcFieldValue2 As DataColumn
        Dim dcOperatorCondition As DataColumn
        Dim dcEditType As DataColumn

        dcFieldname = New DataColumn
        dcOperator = New DataColumn
        dcFieldValue = New DataColumn
        dcFieldValue2 = New DataColumn
        dcOperatorCondition = New DataColumn
        dcEditType = New DataColumn

        dcFieldname.ColumnName = "fieldname"
        dcOperator.ColumnName = "operator"
        dcFieldValue.ColumnName = "fieldvalue"
        dcFieldValue2.ColumnName = "fieldvalue2"
        dcOperatorCondition.ColumnName = "operatorCondition"
        dcEditType.ColumnName = "EditType"

        dtFilter.Columns.Add(dcFieldname)
        dtFilter.Columns.Add(dcOperator)
        dtFilter.Columns.Add(dcFieldValue)
        dtFilter.Columns.Add(dcFieldValue2)
        dtFilter.Columns.Add(dcOperatorCondition)
        dtFilter.Columns.Add(dcEditType)

        ' Commits the value being typed in the filter row, so cell Text includes the last
        ' keystrokes.
        mGrid.UpdateData()

        Dim drTemp As DataRow
        Dim strCriteria As String
        Dim grdFlt As GridEXRow
        Dim ogCell As GridEXCell
        Dim ofFlt As Object
        Dim oszFValue As Collection
        Dim dr As DataRow
        Try

            grdFlt = mGrid.FilterRow
            For Each ogCell In grdFlt.Cells
                If ogCell.Column.Visible Then
                    ' Empty filter cells add no rows, so clearing a cell drops its condition on
                    ' the next apply.
                    If ogCell.Text > "" Then
                        ' Parts are split on commas, with double quotes grouping, so a quoted part
                        ' may itself contain commas; each part's text is read from its section
                        ' member.
                        oszFValue = Strings.SplitDelimitedLine(ogCell.Text, (","), ControlChars.Quote)
                        For Each ofFlt In oszFValue
                            dr = dtFilter.NewRow
                            dr("fieldname") = ogCell.Column.Key.ToString.Trim
                            dr("fieldvalue") = String.Empty
                            dr("fieldvalue2") = String.Empty
                            dr("EditType") = ogCell.Column.EditType.ToString

                            ' Prefixes are tested in this order, and it matters: ">=", "<=" and
                            ' "<>" come before ">" and "<", so ">=5" gets code 4 with value "5"
                            ' instead of code 2 with "=5". "!$", "!NULL" and "!EMPTY" are all
                            ' caught before the bare "!" case further down.
                            If ofFlt.section.ToString.IndexOf("=") = 0 Then
                                dr("operator") = "0"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(1)

                            ElseIf ofFlt.section.ToString.IndexOf("$") = 0 Then
                                dr("operator") = "8"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(1)

                            ElseIf ofFlt.section.ToString.IndexOf("!$") = 0 Then
                                dr("operator") = "9"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(2)

                            ElseIf ofFlt.section.ToString.IndexOf(">=") = 0 Then
                                dr("operator") = "4"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(2)

                            ElseIf ofFlt.section.ToString.IndexOf("<=") = 0 Then
                                dr("operator") = "5"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(2)

                            ElseIf ofFlt.section.ToString.IndexOf("<>") = 0 Then
                                dr("operator") = "1"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(2)

                            ElseIf ofFlt.section.ToString.IndexOf(">") = 0 Then
                                dr("operator") = "2"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(1)

                            ElseIf ofFlt.section.ToString.IndexOf("<") = 0 Then
                                dr("operator") = "3"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(1)
                            ElseIf ofFlt.section.Substring(ofFlt.section.Length - 1) = "*" Then
                                ' A trailing "*" gives code 10 with the star removed, so "Smi*"
                                ' becomes "Smi".
                                dr("operator") = "10"
                                dr("fieldvalue") = ofFlt.section.Substring(0, ofFlt.section.Length - 1)
                            ElseIf ofFlt.section.ToString.IndexOf("(") = 0 And ofFlt.section.ToString.IndexOf(")") <> -1 And ofFlt.section.ToString.IndexOf("-") <> -1 Then
                                ' Range "(a-b)": the first value runs from after "(" up to the
                                ' first "-", and the second from after that "-" to the character
                                ' before the last. "(10-20)" gives "10" and "20"; a bound that
                                ' itself contains "-" splits at that character instead.
                                dr("operator") = "6"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(1, ofFlt.section.ToString.Trim.Substring(1).IndexOf("-"))
                                dr("fieldvalue2") = ofFlt.section.ToString.Trim.Substring(ofFlt.section.ToString.Trim.IndexOf("-") + 1, ofFlt.section.ToString.Trim.Substring(ofFlt.section.ToString.Trim.IndexOf("-") + 1).Length - 1)
                            ElseIf ofFlt.section.ToString.IndexOf("!(") = 0 And ofFlt.section.ToString.IndexOf(")") <> -1 And ofFlt.section.ToString.IndexOf("-") <> -1 Then
                                ' Same split for "!(a-b)" with code 7, so "!(10-20)" also gives
                                ' "10" and "20".
                                dr("operator") = "7"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(2, ofFlt.section.ToString.Trim.Substring(2).IndexOf("-"))
                                dr("fieldvalue2") = ofFlt.section.ToString.Trim.Substring(ofFlt.section.ToString.Trim.IndexOf("-") + 1, ofFlt.section.ToString.Trim.Substring(ofFlt.section.ToString.Trim.IndexOf("-") + 1).Length - 1)
                            ElseIf ofFlt.section.ToString.ToUpper.IndexOf("NULL") <> -1 Then
                                ' Any part containing NULL gets code 12, or 13 when it contains
                                ' "!NULL", and keeps its whole trimmed text as the value; EMPTY
                                ' works the same way with codes 14 and 15.
                                If ofFlt.section.ToString.ToUpper.IndexOf("!NULL") <> -1 Then
                                    dr("operator") = "13"
                                    dr("fieldvalue") = ofFlt.section.ToString.Trim
                                Else
                                    dr("operator") = "12"
                                    dr("fieldvalue") = ofFlt.section.ToString.Trim
                                End If
                            ElseIf ofFlt.section.ToString.ToUpper.IndexOf("EMPTY") <> -1 Then
                                If ofFlt.section.ToString.ToUpper.IndexOf("!EMPTY") <> -1 Then
                                    dr("operator") = "15"
                                    dr("fieldvalue") = ofFlt.section.ToString.Trim
                                Else
                                    dr("operator") = "14"
                                    dr("fieldvalue") = ofFlt.section.ToString.Trim
                                End If
                            ElseIf ofFlt.section.ToString.IndexOf("!") = 0 Then
                                ' A leading "!" that none of the tests above matched is treated
                                ' like "!$", so "!abc" gets code 9 with value "abc".
                                dr("operator") = "9"
                                dr("fieldvalue") = ofFlt.section.ToString.Trim.Substring(1)
                            Else
                                ' Text with no prefix gets code 0 on check-box columns and code 8
                                ' on all others.
                                Select Case ogCell.Column.EditType
                                    Case Janus.Windows.GridEX.EditType.CheckBox
                                        dr("operator") = "0"
                                        dr("fieldvalue") = ofFlt.section.ToString.Trim
                                    Case Else
                                        dr("operator") = "8"
                                        dr("fieldvalue") = ofFlt.section.ToString.Trim
                                End Select
                            End If

                            ' A cell holding one part is joined with AND, and every part of a
                            ' multi-part cell with OR, so "a,b" yields two OR rows for that
                            ' column.
                            If oszFValue.Count = 1 Then
                                dr("operatorCondition") = "AND"
                            Else
                                dr("operatorCondition") = "OR"
                            End If
                            dtFilter.Rows.Add(dr)
                        Next
                    End If
                End If
            Next

        Catch ex As Exception
            ' A failure while gathering stops the loop, but rows already in dtFilter are still
            ' applied below.
            LogError.Write(ex, "Apply_filter:Gather")
        End Try

        ' Existing filters are cleared first, so the new condition replaces the old one instead of
        ' adding to it.
        RemoveFilters(mGrid)

        Dim fcCollection As New Janus.Windows.GridEX.GridEXFilterCondition
        Dim sValue As String = String.Empty
        Dim sOprtCnd As String = String.Empty

        Try

            sValue = String.Empty

            For Each drTemp In dtFilter.Rows
                ' sOprtCnd holds the field name of the previous row; when the field changes,
                ' sValue starts empty, so values joined with OR are not carried across columns.
                If sOprtCnd <> drTemp.Item("fieldname") Then
                    sValue = String.Empty
                    sOprtCnd = drTemp.Item("fieldname")
                End If

                Dim colDB As New Janus.Windows.GridEX.GridEXColumn

                Dim fcItemc As New Janus.Windows.GridEX.GridEXFilterCondition
                Dim conOperator As Janus.Windows.GridEX.ConditionOperator
                ' The stored code string is cast straight to ConditionOperator, and colDB is the
                ' root-table column with this key.
                conOperator = CType(drTemp.Item("operator"), Janus.Windows.GridEX.ConditionOperator)
                colDB = CType(mGrid.RootTable.Columns(drTemp.Item("fieldname")), Janus.Windows.GridEX.GridEXColumn)

                ' For two-value parts (ranges) on date columns both ends are parsed as dates; a
                ' parse failure shows a message and leaves fcItemc as the empty condition created
                ' above.
                If drTemp.Item("fieldvalue2") <> String.Empty Then
                    Select Case drTemp.Item("EditType").ToString
                        Case "CalendarCombo"

                            Try
                                fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, DateTime.Parse(drTemp.Item("fieldvalue")), DateTime.Parse(drTemp.Item("fieldvalue2")))
                            Catch ex As System.Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Impact - Opportunity Plus", MessageBoxButtons.OK)
                            End Try
                        Case Else
                            fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, drTemp.Item("fieldvalue"), drTemp.Item("fieldvalue2"))
                    End Select
                Else

                    Select Case drTemp.Item("EditType").ToString
                        Case "CalendarCombo"
                            Try
                                If Not drTemp.Item("fieldvalue").ToString.ToUpper.IndexOf("EMPTY") = -1 Then
                                    fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, drTemp.Item("fieldvalue"))
                                Else
                                    ' A single date becomes a whole-day range, from the parsed
                                    ' date to one tick before the next day starts, so a date
                                    ' parsed as midnight matches any time on that day. Values
                                    ' containing EMPTY skip date parsing and keep their own
                                    ' operator.
                                    fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, Janus.Windows.GridEX.ConditionOperator.Between, DateTime.Parse(drTemp.Item("fieldvalue")), DateTime.Parse(drTemp.Item("fieldvalue")).AddDays(1).Subtract(New TimeSpan(1)))
                                End If
                            Catch ex As System.Exception
                                MessageBox.Show("Bad date format. Could not filter at this time. Please enter a different date.", "Impact - Opportunity Plus", MessageBoxButtons.OK)
                            End Try

                        Case "CheckBox"
                            ' Check-box columns first get a condition from "TRUE" against anything
                            ' else, and the Select below replaces it for NULL, NOTNULL, FALSE and
                            ' TRUE.
                            fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, _
                            IIf(drTemp.Item("fieldvalue").ToUpper = "TRUE", True, False))

                            Select Case drTemp.Item("fieldvalue").ToString.ToUpper
                                Case "NULL"
                                    sValue = Nothing
                                    fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, Nothing)
                                Case "NOTNULL"
                                    sValue = Nothing
                                    fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, Nothing)

                                Case "FALSE"
                                    sValue = False
                                    fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, False)

                                Case "TRUE"
                                    sValue = True
                                    fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, True)
                            End Select

                        Case Else
                            fcItemc = New Janus.Windows.GridEX.GridEXFilterCondition(colDB, conOperator, drTemp.Item("fieldvalue"))
                    End Select
                End If

                ' Conditions are appended in row order; rows marked OR are joined with
                ' LogicalOperator.Or, others with the default.
                If drTemp.Item("operatorCondition") = "OR" Then
                    fcCollection.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, fcItemc)
                Else
                    fcCollection.AddCondition(fcItemc)
                End If

                ' Rebuilds filter-row text from the parsed part with its prefix restored, so code
                ' 4 with "5" gives ">=5". Codes with no listed prefix (10 and 12 to 15) use the
                ' bare value, and their OR parts in one column are joined with commas.
                Select Case drTemp.Item("operator").ToString
                    Case "0"
                        Select Case drTemp.Item("EditType").ToString
                            Case "CheckBox"
                                If drTemp.Item("fieldvalue").ToUpper = "FALSE" Then
                                    sValue = False
                                Else
                                    sValue = True
                                End If
                            Case Else
                                sValue = "=" + drTemp.Item("fieldvalue")
                        End Select
                    Case "2"
                        sValue = ">" + drTemp.Item("fieldvalue")
                    Case "3"
                        sValue = "<" + drTemp.Item("fieldvalue")
                    Case "4"
                        sValue = ">=" + drTemp.Item("fieldvalue")
                    Case "5"
                        sValue = "<=" + drTemp.Item("fieldvalue")
                    Case "6"
                        sValue = "(" + drTemp.Item("fieldvalue") + "-" + drTemp.Item("fieldvalue2") + ")"
                    Case "7"
                        sValue = "!(" + drTemp.Item("fieldvalue") + "-" + drTemp.Item("fieldvalue2") + ")"
                    Case "1"
                        sValue = "<>" + drTemp.Item("fieldvalue")
                    Case "8"
                        sValue = "$" + drTemp.Item("fieldvalue")
                    Case "9"
                        sValue = "!$" + drTemp.Item("fieldvalue")

                    Case Else
                        If drTemp.Item("operatorCondition") = "OR" Then
                            If sValue = String.Empty Then
                                sValue = drTemp.Item("fieldvalue")
                            Else
                                sValue = sValue + "," + drTemp.Item("fieldvalue")
                            End If
                        Else
                            sValue = drTemp.Item("fieldvalue")
                        End If
                End Select
                ' Row is set to -2, the value GridEX_Opps_ApplyingFilter tests for, and each
                ' part's text is written into that row under its field name; each write replaces
                ' the previous one for that column, so the last part or the comma-joined OR text
                ' is what remains.
                mGrid.Row = -2

                mGrid.SetValue(drTemp("fieldname"), sValue)

            Next
        Catch ex As Exception
            LogError.Write(ex, "Apply_filter:BuildCondition")

        End Try


        Try
            ' With no conditions the grid stays unfiltered and the info text prompts for input
            ' again; otherwise the info text is cleared.
            If Not fcCollection.Conditions.Count = 0 Then
                mGrid.RootTable.FilterCondition = fcCollection
                mGrid.BuiltInTexts(GridEXBuiltInText.FilterRowInfoText) = ""
            Else

                mGrid.BuiltInTexts(GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
            End If
        Catch ex As Exception
            LogError.Write(ex, "Apply_filter:ApplyCondition")
        End Try

    End Sub

    ''' <summary>
    ''' Clears all grid filters and restores the filter-row prompt; ApplyFilter calls this before
    ''' building a new condition.
    ''' </summary>
    Public Shared Sub RemoveFilters(ByVal GridEx As Janus.Windows.GridEX.GridEX)

        GridEx.RemoveFilters()
        GridEx.BuiltInTexts.Item(GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"

    End Sub


#End Region

End Class
