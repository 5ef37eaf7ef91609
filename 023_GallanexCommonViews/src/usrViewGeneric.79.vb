' Reloads the saved Janus GridEX layout for the generic entity view, then reapplies user state on
' top of it. Before loading, it captures the grid's filter-row values, filter mode, filter-panel
' visibility and filter-editor condition, because loading a layout replaces them. It picks the
' layout file from shared or local preferences. It then either restores the captured filters
' (sticky mode) or applies and discards the filters stored in the file. Afterwards it adjusts
' visible columns, scroll bars, grouping, header italics, highlight colours and the total row from
' preferences, and reloads sort criteria.
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.UI
Imports Gallanex.UI
Imports Gallanex.Common.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.Data
Imports Gallanex.Common.Toolkit
Imports System.ComponentModel
Imports Act.UI
Imports Act.Framework

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports ACTData = Gallanex.Common.Classes.ACTData

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Property"

    'Host Objects

#End Region

    Private Sub LayoutLoadGridEx()
        Try


            Dim StickyFilters As Boolean = False
            ' The preference key combines view mode and tab mode, and only the exact string "TRUE"
            ' turns sticky filters on.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Filters.Sticky") = "TRUE" Then StickyFilters = True

            ' These three snapshots must be taken here, before GridExLoadLayouts below overwrites
            ' the grid's filter settings.
            Dim FilteringOn As Boolean = usrGridExGeneric.GridEX.FilterMode
            Dim FilterPanelVisibilityOn As Boolean = uiPanelFilter.Visible
            Dim FilterRowCondition As New GridEXFilterCondition

            ' FilterRow can be Nothing when the grid has no filter row, and then no conditions are
            ' captured.
            If Not usrGridExGeneric.GridEX.FilterRow Is Nothing Then
                For Each Cell As GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                    If Not Cell.Value Is Nothing Then
                        ' Each non-empty filter cell becomes a child condition keeping its column,
                        ' comparison and value. The children are joined with And so they can be
                        ' replayed one by one later.
                        FilterRowCondition.AddCondition(LogicalOperator.And, New GridEXFilterCondition(Cell.Column, Cell.Column.FilterRowComparison, Cell.Value))
                    End If
                Next
            End If

            Dim FilterEditorCondition As New GridEXStoredFilter
            ' Failures here are swallowed, so FilterEditorCondition may be only partly filled and
            ' its FilterCondition may stay Nothing.
            Try
                If FilterEditorJanus.FilterCondition Is Nothing Then
                    FilterEditorCondition.Description = ""
                Else
                    FilterEditorCondition.Description = FilterEditorJanus.FilterCondition.ToString
                End If

                FilterEditorCondition.Tag = "Default"
                FilterEditorCondition.Key = Guid.NewGuid.ToString
                FilterEditorCondition.FilterCondition = FilterEditorJanus.FilterCondition
            Catch ex As Exception

            End Try


            Dim LayoutFileName As String = String.Empty
            Dim LayoutDescription As String = String.Empty


            ' Shared preferences use the BothView file name only when the splitter is
            ' SingleClosed, otherwise the ListView name. Local preferences always use the ListView
            ' name under the entity's folder.
            If Preferences.SharedPreferences Then
                If SplitContainerGetViewMode() = Utilities.GallanexEnumorators.SplitterMode.SingleClosed Then
                    LayoutFileName = PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameBothView
                Else
                    LayoutFileName = PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameListView
                End If
            Else
                LayoutFileName = Preferences.PreferenceFolderLocal(EntityName) & CurrentGridExLayoutFileNameListView
            End If

            If File.Exists(LayoutFileName) Then

                Dim MobilePreferences As New ArrayList
                Dim AllowRescale As Boolean = False

                ' Rescaling is allowed only on mobile computers and only for the four listed host
                ' views; everything else loads without rescale.
                If Computer.isMobile Then
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.IContactListView"
                            AllowRescale = True
                        Case "Act.UI.ICompanyListView"
                            AllowRescale = True
                        Case "Act.UI.IGroupListView"
                            AllowRescale = True
                        Case "Act.UI.IOpportunityView"
                            AllowRescale = True
                        Case Else
                            AllowRescale = False
                    End Select
                End If

                ' LayoutDescription is still empty here, and the colour rules come from
                ' dsColorsRule.
                GridExLoadLayouts(LayoutFileName, LayoutDescription, usrGridExGeneric.GridEX, HostFramework, GetDataMembersColorRule(dsColorsRule), HostTableName, EntityManager, False, AllowRescale)
                SetDefaultFilterEditor(FilterEditorJanus)

                SetTheme()

                ' The sticky branch restores whichever filter style was active before the reload:
                ' filter-row values first, otherwise the editor condition, otherwise just
                ' automatic filter mode.
                If StickyFilters Then
                    If FilteringOn Then
                        usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic
                        ' Existing filters are cleared so that only the captured values are
                        ' reapplied.
                        FilterClear()


                        For Each FilterColumn As GridEXFilterCondition In FilterRowCondition.Conditions
                            ' Conditions whose column is not in the newly loaded layout are
                            ' skipped, which avoids a lookup failure.
                            If usrGridExGeneric.GridEX.RootTable.Columns.Contains(FilterColumn.Column.DataMember) Then
                                ' Change Row to "NEW", it automatically applies the filter row
                                usrGridExGeneric.GridEX.Row = -2
                                ' The captured Value1 is written only into a visible filter cell
                                ' with the same DataMember, so filters on hidden columns are
                                ' dropped.
                                For Each Cell As GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                                    If Cell.Column.DataMember = FilterColumn.Column.DataMember And Cell.Column.Visible Then
                                        usrGridExGeneric.GridEX.SetValue(Cell.Column, FilterColumn.Value1)
                                    End If
                                Next
                            End If
                        Next

                        ' UpdateData commits the values typed into the filter row so the filter
                        ' takes effect.
                        usrGridExGeneric.GridEX.UpdateData()
                    ElseIf FilterPanelVisibilityOn Then
                        usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic
                        ' This restores the editor condition captured before the load; it may be
                        ' Nothing if the capture above failed.
                        FilterEditorJanus.FilterCondition = FilterEditorCondition.FilterCondition
                    Else
                        usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic
                    End If
                Else
                    ' Without sticky filters, filters stored in the layout file are applied
                    ' through FilterOpenAndApply. They are then removed from the root table so
                    ' they do not remain part of the grid's own layout.
                    If usrGridExGeneric.GridEX.RootTable.StoredFilters.Count > 0 Then
                        FilterOpenAndApply(LayoutFileName)
                        FilterPanelUpdate(True)
                    End If

                    usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing
                    usrGridExGeneric.GridEX.RootTable.StoredFilters.Clear()
                End If

                Try
                    'make sure we have the proper colums for this item

                    Dim ContainsAVisibleColumn As Boolean = False
                    ' The loop stops at the first visible column; one is enough.
                    For Each col As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If col.Visible Then
                            ContainsAVisibleColumn = True
                            Exit For
                        End If
                    Next
                    'if no column is visible, then default data layout
                    If ContainsAVisibleColumn = False And usrGridExGeneric.GridEX.RootTable.Columns.Count <> 0 Then
                        ' This fallback runs only when columns exist but all are hidden; an empty
                        ' column collection does not trigger it.
                        LayoutAddColumnsDefault()
                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "LayoutLoadGridEx:ColumnVisible")
                End Try

                If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
                    ' A touch-scroll preference doubles the scroll bar width from 16 to 32 pixels.
                    usrGridExGeneric.GridEX.ScrollBarWidth = 32
                Else
                    usrGridExGeneric.GridEX.ScrollBarWidth = 16
                End If

                ' The group-by box is only switched on here, never hidden, so an ungrouped layout
                ' keeps its previous visibility.
                If usrGridExGeneric.GridEX.RootTable.Groups.Count > 0 Then
                    usrGridExGeneric.GridEX.GroupByBoxVisible = True
                End If

                ' The current column is recorded only for a single sort key; with zero or several
                ' keys CurrentGridEXColumn keeps its old value.
                If usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 1 Then
                    CurrentGridEXColumn = usrGridExGeneric.GridEX.RootTable.SortKeys(0).Column
                End If

                ' When the preference is "FALSE", every header is italic. For any other value,
                ' columns whose DataMember starts with EntityName get italic headers and all
                ' others become non-italic and NoEdit. For example, with EntityName "CONTACT",
                ' "CONTACT.NAME" is italic while "COMPANY.NAME" is read-only. SECONDARY_CONTACT
                ' leaves headers untouched.
                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".ParentFields.Italic") = "FALSE" Then
                    For Each Col As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        Col.HeaderStyle.FontItalic = TriState.True
                    Next
                Else
                    Select Case EntityName
                        Case "SECONDARY_CONTACT"
                        Case Else
                            For Each Col As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                                If Col.DataMember.ToUpper.StartsWith(EntityName.ToUpper) Then
                                    Col.HeaderStyle.FontItalic = TriState.True
                                Else
                                    Col.HeaderStyle.FontItalic = TriState.False
                                    Col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                                End If
                            Next
                    End Select
                End If

                ' This near-white colour acts as a marker. The else branch resets only cells with
                ' exactly this colour, so other background colours from the layout survive.
                Dim HighlightColor As Color = Color.FromArgb(&HFC, &HFB, &HFA)
                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".ParentFields.HighLight") = "TRUE" Then
                    For Each col As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If Not col.DataMember.ToUpper.StartsWith(EntityName.ToUpper) Then
                            ' Only white or unset backgrounds on columns outside the entity are
                            ' replaced, so custom colours stay.
                            If col.CellStyle.BackColor = Color.White Or col.CellStyle.BackColor = Nothing Then
                                col.CellStyle.BackColor = HighlightColor
                            End If
                        End If
                    Next
                Else
                    For Each col As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If col.CellStyle.BackColor = HighlightColor Then
                            col.CellStyle.BackColor = Nothing
                        End If
                    Next
                End If

                SetGridExEditTypes(usrGridExGeneric.GridEX)
                Dim TotalRowMode As InheritableBoolean = InheritableBoolean.False
                ' Any visible column with a non-zero aggregate function turns the total row on;
                ' otherwise it is explicitly turned off.
                For Each c As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If c.Visible And c.AggregateFunction Then
                        TotalRowMode = InheritableBoolean.True
                    End If
                Next
                usrGridExGeneric.GridEX.TotalRow = TotalRowMode

                ' Group totals are shown on expanded groups only when the total row is on;
                ' otherwise they are never shown.
                If TotalRowMode = InheritableBoolean.True Then
                    usrGridExGeneric.GridEX.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroup
                Else
                    usrGridExGeneric.GridEX.GroupTotals = Janus.Windows.GridEX.GroupTotals.Never
                End If
            Else
                ' With no layout file, only default columns are added; filter restore, theme and
                ' the styling steps above are skipped.
                LayoutAddColumnsDefault()
            End If

            ' Sort criteria are reloaded from preferences in both branches, after the layout is in
            ' place.
            EntitySortCriteria = LoadSortCriteriaFromPreference()

        Catch ex As Exception
            ' Any unexpected exception is logged and the grid keeps whatever part of the layout
            ' was already applied.
            Gallanex.Common.Utilities.LogError.Write(ex, "LayoutLoadGridEx")
        End Try

    End Sub

End Class
