' Loads one saved tab-indicator settings row into the editing controls for companies, groups or
' opportunities, and swaps rows when the grid selection changes. Each LoadRow method reads its
' CurrentDataRow field. It first hides all option panels, then sets the icon checkbox and style
' radio from IndicatorStyle and the count checkbox from IndicatorTotals. It then resets the labels
' and shows the one panel that matches TabName. The selection handlers call SaveRow before
' changing the current-row field and LoadRow after it, so edits go back into the row being left
' before the new row is shown.
Imports Gallanex.Common.Utilities

Partial Public NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies CurrentDataRowCompany into the Companies controls. With no current row it returns and
    ''' leaves the controls as they were. Any exception is logged under this method's name, and the
    ''' controls may then be only partly updated.
    ''' </summary>
    Private Sub LoadRowCompany()
        Try
            If CurrentDataRowCompany Is Nothing Then Return

            ' All four panels are hidden first so that only the one chosen by TabName below stays
            ' visible. Without this, moving from an activities row to an opportunity row would
            ' leave both panels showing.
            pnlAactivityCompanies.Visible = False
            pnlOpportunityCompanies.Visible = False
            pnlQryCompanies.Visible = False
            pnlGenericCompanies.Visible = False
            'Indicator Style
            Select Case CurrentDataRowCompany("IndicatorStyle")
                ' "(none)" only clears the icon checkbox and leaves the style radios alone, so
                ' whichever radio the previous row selected stays selected underneath.
                Case "(none)"
                    chkOptionIconsCompanies.Checked = False
                Case "GreenCircle"
                    chkOptionIconsCompanies.Checked = True
                    radOptionGreenCirclesCompanies.Checked = True
                Case "YellowCircle"
                    chkOptionIconsCompanies.Checked = True
                    radOptionYellowCirclesCompanies.Checked = True
                Case "RedCircle"
                    chkOptionIconsCompanies.Checked = True
                    radOptionRedCirclesCompanies.Checked = True
                Case "CheckBox"
                    chkOptionIconsCompanies.Checked = True
                    radOptionCheckBoxCompanies.Checked = True
                Case "BlueX"
                    chkOptionIconsCompanies.Checked = True
                    radOptionBlueXCompanies.Checked = True
                Case "PlusSign"
                    chkOptionIconsCompanies.Checked = True
                    radOptionPlusSignCompanies.Checked = True
                ' Any style text not listed above falls back to icons on with the green circle, so
                ' "Star" would display exactly like "GreenCircle".
                Case Else
                    chkOptionIconsCompanies.Checked = True
                    radOptionGreenCirclesCompanies.Checked = True
            End Select

            'Display count
            If CurrentDataRowCompany("IndicatorTotals") Is DBNull.Value Then
                Me.chkDisplayGenricCountCompanies.Checked = False
            Else
                chkDisplayGenricCountCompanies.Checked = CurrentDataRowCompany("IndicatorTotals")
            End If

            ' Re-enabled on every load because the query-tab branch below disables it. Without
            ' this reset, the checkbox would stay disabled after moving from a query-based row to
            ' a counted one.
            chkDisplayGenricCountCompanies.Enabled = True

            ' Defaults are restored on every load so branches that do not override them show
            ' neutral text instead of the previous row's text. For example, a custom tab keeps
            ' "Example: " with nothing after it.
            lblExampleCompanies.Text = "Example: "
            lblOptionsCompanies.Text = "Display indicator if count is greater then 0."
            radCountAllGenericCompanies.Text = "Count all records."

            Select Case CurrentDataRowCompany("TabName")
                Case "opportunityTab"
                    pnlOpportunityCompanies.Visible = True
                    'opportunityTab can have an additional option to only count open.
                    If Me.CurrentDataRowCompany("Options").ToString.Contains("ONLYOPEN;") Then
                        ' Both radios are set explicitly, so the pair always reflects this row
                        ' whatever the previous row left selected.
                        radOpportunitiesCountOpenCompanies.Checked = True
                        radOpportunitiesCountAllCompanies.Checked = False
                    Else
                        radOpportunitiesCountOpenCompanies.Checked = False
                        radOpportunitiesCountAllCompanies.Checked = True
                    End If
                    lblExampleCompanies.Text = "Example: 'Opportunities (5)'"
                Case "activitiesTab"
                    pnlAactivityCompanies.Visible = True
                    'Activities can have an additional option to only count uncleared.
                    If Me.CurrentDataRowCompany("Options").ToString.Contains("ONLYUNCLEARED;") Then
                        radActivitiesCountUnclearedCompanies.Checked = True
                        radActivitiesCountAllCompanies.Checked = False
                    Else
                        radActivitiesCountUnclearedCompanies.Checked = False
                        radActivitiesCountAllCompanies.Checked = True
                    End If
                    lblExampleCompanies.Text = "Example: 'Activities (8)'"
                ' Built-in tabs that only offer a plain record count share the generic panel. The
                ' inner Select below only changes the wording per tab.
                Case "contactsTab", "historyTab", "notesTab", "libraryTab", "groupsTab"
                    pnlGenericCompanies.Visible = True
                    chkDisplayGenricCountCompanies.Visible = True

                    ' Re-reads IndicatorTotals with the same null rule as above, so the checkbox
                    ' ends up in the same state as after the earlier assignment.
                    If CurrentDataRowCompany("IndicatorTotals") Is DBNull.Value Then
                        chkDisplayGenricCountCompanies.Checked = False
                    Else
                        chkDisplayGenricCountCompanies.Checked = CurrentDataRowCompany("IndicatorTotals")
                    End If

                    Select Case CurrentDataRowCompany("TabName")
                        Case "contactsTab"
                            radCountAllGenericCompanies.Text = "Count all Contacts."
                            lblExampleCompanies.Text = "Example: 'Contacts (15)'"
                        Case "historyTab"
                            radCountAllGenericCompanies.Text = "Count all Histories."
                            lblExampleCompanies.Text = "Example: 'Histories (15)'"
                        Case "notesTab"
                            radCountAllGenericCompanies.Text = "Count all Notes."
                            lblExampleCompanies.Text = "Example: 'Notes (15)'"
                        Case "groupsTab"
                            radCountAllGenericCompanies.Text = "Count all Groups/Companies."
                            lblExampleCompanies.Text = "Example: 'Groups/Companies (1/3)'"
                        ' libraryTab is the only name from the outer list that reaches this
                        ' branch, so library rows get the documents wording.
                        Case Else
                            radCountAllGenericCompanies.Text = "Count all records."
                            lblExampleCompanies.Text = "Example: 'Documents (3)'"
                    End Select

                Case Else
                    ' A TabName matching none of the built-ins is split two ways. Names containing
                    ' the custom-tab marker are counted tabs. Everything else is treated as a
                    ' query-based tab whose indicator depends on criteria rather than a count.
                    If CurrentDataRowCompany("TabName").ToString.Contains("_GallanexCustomTab") Then
                        pnlGenericCompanies.Visible = True
                        ' Late-bound string concatenation with the row's DisplayName, so a
                        ' DisplayName of "Projects" gives "Count all Projects records.". The
                        ' example label keeps its reset text "Example: ".
                        radCountAllGenericCompanies.Text = "Count all " + CurrentDataRowCompany("DisplayName") + " records."
                        chkDisplayGenricCountCompanies.Enabled = True
                    Else
                        ' For query-based tabs the count checkbox is disabled and the options
                        ' label describes a match instead of a count. RefreshQueryListCompany is
                        ' called last, after the query panel has been made visible.
                        pnlQryCompanies.Visible = True
                        'disable this control for query based tabs.
                        chkDisplayGenricCountCompanies.Enabled = False
                        lblOptionsCompanies.Text = "Display indicator if company matches criteria"
                        RefreshQueryListCompany()
                    End If
            End Select


        Catch ex As Exception
            ' The exception is logged and swallowed, so a bad value in the row does not close the
            ' form.
            LogError.Write(ex, "LoadRowCompany")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as LoadRowCompany, applied to CurrentDataRowGroup and the Groups controls. It also
    ''' accepts "secondaryTab" as a generic counted tab, which the company version does not list.
    ''' </summary>
    Private Sub LoadRowGroup()
        Try
            ' With no group row selected, nothing is changed and the previous row's display
            ' remains.
            If CurrentDataRowGroup Is Nothing Then Return

            pnlAactivityGroups.Visible = False
            pnlOpportunityGroups.Visible = False
            pnlQryGroups.Visible = False
            pnlGenericGroups.Visible = False
            'Indicator Style
            Select Case CurrentDataRowGroup("IndicatorStyle")
                ' As for companies, "(none)" turns icons off but keeps the last selected style
                ' radio.
                Case "(none)"
                    chkOptionIconsGroups.Checked = False
                Case "GreenCircle"
                    chkOptionIconsGroups.Checked = True
                    radOptionGreenCirclesGroups.Checked = True
                Case "YellowCircle"
                    chkOptionIconsGroups.Checked = True
                    radOptionYellowCirclesGroups.Checked = True
                Case "RedCircle"
                    chkOptionIconsGroups.Checked = True
                    radOptionRedCirclesGroups.Checked = True
                Case "CheckBox"
                    chkOptionIconsGroups.Checked = True
                    radOptionCheckBoxGroups.Checked = True
                Case "BlueX"
                    chkOptionIconsGroups.Checked = True
                    radOptionBlueXGroups.Checked = True
                Case "PlusSign"
                    chkOptionIconsGroups.Checked = True
                    radOptionPlusSignGroups.Checked = True
                ' Unrecognised style text shows as green circles with icons on.
                Case Else
                    chkOptionIconsGroups.Checked = True
                    radOptionGreenCirclesGroups.Checked = True
            End Select

            'Display count
            If CurrentDataRowGroup("IndicatorTotals") Is DBNull.Value Then
                Me.chkDisplayGenricCountGroups.Checked = False
            Else
                chkDisplayGenricCountGroups.Checked = CurrentDataRowGroup("IndicatorTotals")
            End If

            ' Re-enabled here because the query-tab branch disables it for the previous row.
            chkDisplayGenricCountGroups.Enabled = True

            lblExampleGroups.Text = "Example: "
            lblOptionsGroups.Text = "Display indicator if count is greater then 0."
            radCountAllGenericGroups.Text = "Count all records."

            Select Case CurrentDataRowGroup("TabName")
                Case "opportunityTab"
                    pnlOpportunityGroups.Visible = True
                    'opportunityTab can have an additional option to only count open.
                    If Me.CurrentDataRowGroup("Options").ToString.Contains("ONLYOPEN;") Then
                        radOpportunitiesCountOpenGroups.Checked = True
                        radOpportunitiesCountAllGroups.Checked = False
                    Else
                        radOpportunitiesCountOpenGroups.Checked = False
                        radOpportunitiesCountAllGroups.Checked = True
                    End If
                    lblExampleGroups.Text = "Example: 'Opportunities (5)'"
                Case "activitiesTab"
                    pnlAactivityGroups.Visible = True
                    'Activities can have an additional option to only count uncleared.
                    If Me.CurrentDataRowGroup("Options").ToString.Contains("ONLYUNCLEARED;") Then
                        radActivitiesCountUnclearedGroups.Checked = True
                        radActivitiesCountAllGroups.Checked = False
                    Else
                        radActivitiesCountUnclearedGroups.Checked = False
                        radActivitiesCountAllGroups.Checked = True
                    End If
                    lblExampleGroups.Text = "Example: 'Activities (8)'"
                ' Unlike the company list, this list includes secondaryTab, which gets its own
                ' wording below.
                Case "contactsTab", "historyTab", "notesTab", "libraryTab", "secondaryTab", "groupsTab"
                    pnlGenericGroups.Visible = True
                    chkDisplayGenricCountGroups.Visible = True

                    If CurrentDataRowGroup("IndicatorTotals") Is DBNull.Value Then
                        chkDisplayGenricCountGroups.Checked = False
                    Else
                        chkDisplayGenricCountGroups.Checked = CurrentDataRowGroup("IndicatorTotals")
                    End If

                    Select Case CurrentDataRowGroup("TabName")
                        Case "contactsTab"
                            radCountAllGenericGroups.Text = "Count all Contacts."
                            lblExampleGroups.Text = "Example: 'Contacts (15)'"
                        Case "historyTab"
                            radCountAllGenericGroups.Text = "Count all Histories."
                            lblExampleGroups.Text = "Example: 'Histories (15)'"
                        Case "notesTab"
                            radCountAllGenericGroups.Text = "Count all Notes."
                            lblExampleGroups.Text = "Example: 'Notes (15)'"
                        ' Example: a secondaryTab row shows "Count all Secondary records." with
                        ' the example "Secondary (3)".
                        Case "secondaryTab"
                            radCountAllGenericGroups.Text = "Count all Secondary records."
                            lblExampleGroups.Text = "Example: 'Secondary (3)'"
                        Case "groupsTab"
                            radCountAllGenericGroups.Text = "Count all Groups/Companies."
                            lblExampleGroups.Text = "Example: 'Groups/Companies (1/3)'"
                        ' Reached only by libraryTab among the names accepted above, giving the
                        ' documents wording.
                        Case Else
                            radCountAllGenericGroups.Text = "Count all records."
                            lblExampleGroups.Text = "Example: 'Documents (3)'"
                    End Select

                Case Else
                    ' Names containing the custom-tab marker get the generic count panel. Any
                    ' other unknown name is treated as a query-based group tab.
                    If CurrentDataRowGroup("TabName").ToString.Contains("_GallanexCustomTab") Then
                        pnlGenericGroups.Visible = True
                        radCountAllGenericGroups.Text = "Count all " + CurrentDataRowGroup("DisplayName") + " records."
                        chkDisplayGenricCountGroups.Enabled = True
                    Else
                        pnlQryGroups.Visible = True
                        'disable this control for query based tabs.
                        chkDisplayGenricCountGroups.Enabled = False
                        lblOptionsGroups.Text = "Display indicator if group matches criteria"
                        ' Called after the query panel is shown and the count checkbox is
                        ' disabled, as in the company version.
                        RefreshQueryListGroups()
                    End If
            End Select


        Catch ex As Exception
            ' Logged under this method's name and swallowed, leaving the controls in whatever
            ' state they had reached.
            LogError.Write(ex, "LoadRowGroup")
        End Try
    End Sub
    ''' <summary>
    ''' Same overall flow for CurrentDataRowOpportunity. Here a products panel takes the place of
    ''' the opportunity panel, and there is no open-only option.
    ''' </summary>
    Private Sub LoadRowOpportunity()
        Try
            If CurrentDataRowOpportunity Is Nothing Then Return

            ' The four opportunity panels are hidden first so that only the one chosen by TabName
            ' is shown.
            pnlAactivityOpportunities.Visible = False
            pnlProductsOpportunities.Visible = False
            pnlQryOpportunities.Visible = False
            pnlGenericOpportunities.Visible = False
            'Indicator Style
            Select Case CurrentDataRowOpportunity("IndicatorStyle")
                ' Icons off; the style radio from the previous row stays selected.
                Case "(none)"
                    chkOptionIconsOpportunities.Checked = False
                Case "GreenCircle"
                    chkOptionIconsOpportunities.Checked = True
                    radOptionGreenCirclesOpportunities.Checked = True
                Case "YellowCircle"
                    chkOptionIconsOpportunities.Checked = True
                    radOptionYellowCirclesOpportunities.Checked = True
                Case "RedCircle"
                    chkOptionIconsOpportunities.Checked = True
                    radOptionRedCirclesOpportunities.Checked = True
                Case "CheckBox"
                    chkOptionIconsOpportunities.Checked = True
                    radOptionCheckBoxOpportunities.Checked = True
                Case "BlueX"
                    chkOptionIconsOpportunities.Checked = True
                    radOptionBlueXOpportunities.Checked = True
                Case "PlusSign"
                    chkOptionIconsOpportunities.Checked = True
                    radOptionPlusSignOpportunities.Checked = True
                ' Unrecognised styles fall back to green circles with icons on.
                Case Else
                    chkOptionIconsOpportunities.Checked = True
                    radOptionGreenCirclesOpportunities.Checked = True
            End Select

            'Display count
            If CurrentDataRowOpportunity("IndicatorTotals") Is DBNull.Value Then
                Me.chkDisplayGenricCountOpportunities.Checked = False
            Else
                chkDisplayGenricCountOpportunities.Checked = CurrentDataRowOpportunity("IndicatorTotals")
            End If

            chkDisplayGenricCountOpportunities.Enabled = True

            lblExampleOpportunities.Text = "Example: "
            lblOptionsOpportunities.Text = "Display indicator if count is greater then 0."
            radCountAllGenericOpportunities.Text = "Count all records."

            Select Case CurrentDataRowOpportunity("TabName")
                ' Options is not read for products. The count-all radio is always selected on
                ' load, whatever the row stores.
                Case "productsTab"
                    pnlProductsOpportunities.Visible = True
                    radOpportunitiesCountAllOpportunities.Checked = True
                    lblExampleOpportunities.Text = "Example: 'Products (5)'"
                Case "activitiesTab"
                    pnlAactivityOpportunities.Visible = True
                    'Activities can have an additional option to only count uncleared.
                    If Me.CurrentDataRowOpportunity("Options").ToString.Contains("ONLYUNCLEARED;") Then
                        radActivitiesCountUnclearedOpportunities.Checked = True
                        radActivitiesCountAllOpportunities.Checked = False
                    Else
                        radActivitiesCountUnclearedOpportunities.Checked = False
                        radActivitiesCountAllOpportunities.Checked = True
                    End If
                    lblExampleOpportunities.Text = "Example: 'Activities (8)'"
                ' In this list libraryTab has its own inner case, so it gets "Count all
                ' documents." rather than a fallback text.
                Case "historyTab", "notesTab", "libraryTab", "groupsTab", "contactsTab"
                    pnlGenericOpportunities.Visible = True
                    chkDisplayGenricCountOpportunities.Visible = True

                    If CurrentDataRowOpportunity("IndicatorTotals") Is DBNull.Value Then
                        chkDisplayGenricCountOpportunities.Checked = False
                    Else
                        chkDisplayGenricCountOpportunities.Checked = CurrentDataRowOpportunity("IndicatorTotals")
                    End If

                    Select Case CurrentDataRowOpportunity("TabName")
                        Case "historyTab"
                            radCountAllGenericOpportunities.Text = "Count all Histories."
                            lblExampleOpportunities.Text = "Example: 'Histories (15)'"
                        Case "notesTab"
                            radCountAllGenericOpportunities.Text = "Count all Notes."
                            lblExampleOpportunities.Text = "Example: 'Notes (15)'"
                        Case "libraryTab"
                            radCountAllGenericOpportunities.Text = "Count all documents."
                            ' The library example uses the "(1/3)" form, like the groups example,
                            ' rather than a single count.
                            lblExampleOpportunities.Text = "Example: 'Documents (1/3)'"
                        Case "groupsTab"
                            radCountAllGenericOpportunities.Text = "Count all Groups/Companies."
                            lblExampleOpportunities.Text = "Example: 'Groups/Companies (1/3)'"
                        Case "contactsTab"
                            radCountAllGenericOpportunities.Text = "Count all contacts."
                            lblExampleOpportunities.Text = "Example: 'Contacts (3)'"
                        Case Else
                            radCountAllGenericGroups.Text = "Count all records."
                            lblExampleOpportunities.Text = "Example: 'Histories (15)'"
                    End Select

                Case Else
                    ' Custom-marker names get the generic count panel with wording built from
                    ' DisplayName; any other unknown name becomes a query-based opportunity tab.
                    If CurrentDataRowOpportunity("TabName").ToString.Contains("_GallanexCustomTab") Then
                        pnlGenericOpportunities.Visible = True
                        radCountAllGenericOpportunities.Text = "Count all " + CurrentDataRowOpportunity("DisplayName") + " records."
                        chkDisplayGenricCountOpportunities.Enabled = True
                    Else
                        pnlQryOpportunities.Visible = True
                        'disable this control for query based tabs.
                        chkDisplayGenricCountOpportunities.Enabled = False
                        lblOptionsOpportunities.Text = "Display indicator if opportunity matches criteria"
                        ' Runs after the query panel is visible and the count checkbox is
                        ' disabled.
                        RefreshQueryListOpportunities()
                    End If
            End Select


        Catch ex As Exception
            ' Logged and swallowed, so a failed load leaves the form open.
            LogError.Write(ex, "LoadRowOpportunity")
        End Try
    End Sub

    ''' <summary>
    ''' sender is typed as Object, so row, getrow and the rest are resolved late-bound at run time.
    ''' A row index of -1 means no data row is selected, and nothing happens until the grid has a
    ''' data source.
    ''' </summary>
    Private Sub GridEX_TabsContacts_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.row > -1 And GridEX_TabsContacts.DataSource IsNot Nothing Then
                ' The save must run before CurrentDataRowContact is reassigned. Otherwise the
                ' controls, which still show the old row, would be written into the newly selected
                ' row.
                SaveRowContact()
                ' The late-bound chain goes from the grid's current row to its underlying data
                ' row, which becomes the row that the next save writes to.
                CurrentDataRowContact = sender.getrow.datarow.row
                LoadRowContact()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_TabsContacts_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Company counterpart of the contacts handler. It uses the same save, reassign and load order,
    ''' which feeds LoadRowCompany above.
    ''' </summary>
    Private Sub GridEX_TabsCompanies_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Skips header or empty selections (row -1) and grids with no data source bound.
            If sender.row > -1 And GridEX_TabsCompanies.DataSource IsNot Nothing Then
                SaveRowCompany()
                ' From here on, SaveRowCompany and LoadRowCompany work on this newly selected row.
                CurrentDataRowCompany = sender.getrow.datarow.row
                LoadRowCompany()
            End If
        Catch ex As Exception
            ' A failure during the save or load is logged under the handler's name and does not
            ' propagate to the grid event.
            LogError.Write(ex, "GridEX_TabsCompanies_SelectionChanged")
        End Try
    End Sub


End Class
