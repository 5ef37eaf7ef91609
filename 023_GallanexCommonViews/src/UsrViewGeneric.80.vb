' Prepares the Janus GridEX list for an entity view. LayoutLoadGridEx picks a saved layout file
' from the shared or local preference folder and loads it. It then applies view preferences for
' scroll bar width, grouping, sort column, parent-field styling, filtering, group totals, edit
' mode and sort criteria, and falls back to default columns when no file exists or the loaded
' layout shows no column. SetGridExEditTypes sets editors and filter operators from the ACT field
' type in each column's Tag, keeps group-header totals in step with aggregate functions, and
' removes hidden columns. Both methods log exceptions instead of raising them, so a failure
' partway leaves the later steps undone.
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.UI
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.ConstantesGallanex

Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

#Region "MAIN SUB"

	''' <summary>
	''' Visits every column of the passed grid. Visible columns get an editor, a filter operator and
	''' a group-header total that fit their field type and aggregate function. Hidden columns get no
	''' setup and are removed after the loop.
	''' </summary>
	Private Sub SetGridExEditTypes(ByVal cGridEX As Janus.Windows.GridEX.GridEX)

		Try

			' Keys are gathered here and removed after the loop, because the column collection is
			' being enumerated and cannot be changed inside the For Each.
			Dim ColumnsToRemove As New ArrayList

			For Each gc As Janus.Windows.GridEX.GridEXColumn In cGridEX.RootTable.Columns

				gc.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
				gc.EditTarget = Janus.Windows.GridEX.EditTarget.Cell

				If HostTableName = ACTTableName.ACTContact Then
				Else
					If gc.ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox Then
					End If
				End If

				' Hidden columns skip all editor, tooltip and total setup.
				If gc.Visible = False Then
					ColumnsToRemove.Add(gc.Key)
				Else
					If gc.Tag IsNot Nothing Then

						' Tag is read late-bound. If it has no ACTFieldType, or any assignment
						' throws, the exception is swallowed and the column keeps its current
						' editor, while the tooltip and total steps below still run. Field types
						' with no Case here also keep their current editor.
						Try

							Select Case gc.Tag.ACTFieldType
								' For date and numeric-like types, the text-matching operators
								' (BeginsWith, Contains, NotContains, EndsWith) become Equal and
								' other operators are kept. For example, a Date column saved with
								' Contains becomes Equal, while one saved with LessThan stays
								' LessThan.
								Case FieldDataType.AnnualEvent
									gc.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.NotContains Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.EndsWith Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If

								Case FieldDataType.Time
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.NotContains Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.EndsWith Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If

								' Free-text types always filter with Contains, whatever operator
								' the layout held.
								Case FieldDataType.Character
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox
									gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains

								Case FieldDataType.Decimal
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.NotContains Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.EndsWith Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If

								' Date and DateTime are the only types here that use a calendar
								' for both the cell editor and the filter row.
								Case FieldDataType.Date, FieldDataType.DateTime
									gc.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.CalendarCombo

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.NotContains Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.EndsWith Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If

								Case FieldDataType.Currency
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.NotContains Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.EndsWith Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If

								Case FieldDataType.URL
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox
									gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains

								Case FieldDataType.InitialCaps
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox
									gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains

								Case FieldDataType.Lowercase
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox
									gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains

								' For Phone, and likewise Picture and Memo below, only ordering
								' operators (GreaterThan, LessThan and the OrEqualTo forms) become
								' Contains. Text operators such as BeginsWith are kept.
								Case FieldDataType.Phone
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.GreaterThan Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.LessThan Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains
									End If

								Case FieldDataType.Number
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.NotContains Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.EndsWith Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If

								Case FieldDataType.Picture
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.GreaterThan Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.LessThan Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains
									End If

								Case FieldDataType.Memo
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.GreaterThan Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.LessThan Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains
									End If

								Case FieldDataType.Percent
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox

									If gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains Or
								   gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.NotContains Or gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.EndsWith Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If

								Case FieldDataType.Uppercase
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox
									gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains

								Case FieldDataType.Email
									gc.EditType = Janus.Windows.GridEX.EditType.TextBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox
									gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains

								' Yes/no columns use a two-state checkbox and a combo filter. Only
								' null, empty, Equal and NotEqual checks survive, so a saved
								' GreaterThan, for example, becomes Equal.
								Case FieldDataType.YesNo
									gc.EditType = Janus.Windows.GridEX.EditType.CheckBox
									gc.FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
									gc.CheckBoxTriState = False

									If gc.FilterRowComparison <> Janus.Windows.GridEX.ConditionOperator.IsNull And gc.FilterRowComparison <> Janus.Windows.GridEX.ConditionOperator.IsEmpty _
										And gc.FilterRowComparison <> Janus.Windows.GridEX.ConditionOperator.Equal And gc.FilterRowComparison <> Janus.Windows.GridEX.ConditionOperator.NotEqual _
										And gc.FilterRowComparison <> Janus.Windows.GridEX.ConditionOperator.NotIsNull And gc.FilterRowComparison <> Janus.Windows.GridEX.ConditionOperator.NotIsEmpty Then
										gc.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
									End If
							End Select

						Catch ex As Exception

						End Try

					End If

					gc.CellToolTipText = ""

					' Totals live on usrGridExGeneric.GridEX's root table, keyed by DataMember.
					' The IndexOf check stops repeated calls from adding duplicates. If a total
					' with that key already exists, the object built here is not added and the
					' existing total keeps its own formatting.
					If gc.AggregateFunction <> Janus.Windows.GridEX.AggregateFunction.None Then
						Dim groupheadertotal As New Janus.Windows.GridEX.GridEXGroupHeaderTotal(gc, gc.AggregateFunction)
						groupheadertotal.Key = gc.DataMember
						groupheadertotal.ColumnAlign = gc

						groupheadertotal.FormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
						groupheadertotal.FormatStyle.BackColor = Color.Aqua
						groupheadertotal.TotalPrefix = ""
						groupheadertotal.TotalSuffix = ""
						groupheadertotal.TotalFormatMode = Janus.Windows.GridEX.FormatMode.UseIFormattable
						' The standard .NET "n0" format shows group separators and no decimals, so
						' a sum of 12345.6 appears as 12,346 in an en-US culture.
						groupheadertotal.TotalFormatString = "n0"
						If usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.IndexOf(groupheadertotal.Key) = -1 Then
							usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.Add(groupheadertotal)
						End If
					Else
						' Exit For right after Remove keeps the loop from stepping through the
						' changed collection, so at most one total per key is removed.
						For Each gct As Janus.Windows.GridEX.GridEXGroupHeaderTotal In usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals
							If gct.Key = gc.DataMember Then
								usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.Remove(gct)
								Exit For
							End If
						Next
					End If
				End If
			Next
			' Columns are removed by key from usrGridExGeneric.GridEX. Grid event handlers are
			' detached during the removal and reattached afterwards by the paired calls.
			If ColumnsToRemove.Count > 0 Then
				RemoveGridEXHandlers()
				For Each colToRemove As String In ColumnsToRemove
					usrGridExGeneric.GridEX.RootTable.Columns.Remove(colToRemove)
				Next
				AddGridEXHandlers()
			End If
		Catch ex As Exception
			' Any failure in the loop is logged here, and columns not yet visited stay
			' unprocessed.
			LogError.Write(ex, "SetGridExEditTypes")
		End Try

	End Sub

	''' <summary>
	''' Loads the saved layout into the grid, or adds default columns when the file is missing, then
	''' applies the entity preferences. Edit mode and sort criteria are set on both paths.
	''' </summary>
	Private Sub LayoutLoadGridEx(ByVal cGridEX As Janus.Windows.GridEX.GridEX)

		Try
			Dim gridfilenameonly As String
			Dim gridfilename As String = String.Empty

			' Passed empty to GridExLoadLayouts together with the full path.
			gridfilenameonly = String.Empty

			' With shared preferences, the file name depends on the splitter mode: the both-view
			' name in ViewBoth mode, otherwise the list-view name. Local preferences always use
			' the list-view name inside the folder for EntityName.
			If Preferences.SharedPreferences Then

				If SplitContainerGetViewMode() = SplitterMode.ViewBoth Then
					gridfilename = PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameBothView
				Else
					gridfilename = PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameListView
				End If

			Else
				gridfilename = Preferences.PreferenceFolderLocal(EntityName) + CurrentGridExLayoutFileNameListView
			End If

			' When no layout file exists, only the default columns are added. The preference
			' styling, filter and totals below are skipped.
			If System.IO.File.Exists(gridfilename) = True Then

				Dim f As New ArrayList

				' Existing entity sort criteria are cleared before the layout is loaded.
				EntitySortCriteriaClear()


				Dim Mobile As Boolean = False


				' Mobile is True only on a mobile computer showing one of the four list views
				' named below. Every other view, and every non-mobile device, loads with False.
				If Computer.isMobile Then
					Select Case HostApplication.CurrentViewName
						Case "Act.UI.IContactListView"

							Mobile = True

						Case "Act.UI.ICompanyListView"

							Mobile = True

						Case "Act.UI.IGroupListView"

							Mobile = True

						Case "Act.UI.IOpportunityView"

							Mobile = True

						Case Else
							Mobile = False
					End Select
				End If

				GridExLoadLayouts(gridfilename, gridfilenameonly, cGridEX, HostFramework, GetDataMembersColorRule(dsColorsRule), HostTableName, EntityManager, False, Mobile)

				SetDefaultFilterEditor(FilterEditorJanus)

				SetTheme()

				Try
					' Looks for any visible column. Exit For stops at the first one found.
					Dim ColumnVisibleInLayout As Boolean = False
					For Each gc As Janus.Windows.GridEX.GridEXColumn In cGridEX.RootTable.Columns
						If gc.Visible = True Then
							ColumnVisibleInLayout = True
							Exit For
						End If

					Next
					' Defaults are added only when the layout has columns but none visible. An
					' empty column collection does not trigger them.
					If Not ColumnVisibleInLayout And cGridEX.RootTable.Columns.Count <> 0 Then
						LayoutAddColumnsDefault()
					End If

				Catch ex As Exception
					LogError.Write(ex, "LayoutLoadGridEx:ColumnVisible")
				End Try

				' The comparison is exact and case-sensitive, so any value other than "TRUE",
				' including a missing one, gives the 16-pixel width.
				If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
					cGridEX.ScrollBarWidth = 32
				Else
					cGridEX.ScrollBarWidth = 16
				End If

				' The group-by box is shown when the layout has groups. It is not hidden when
				' there are none.
				If cGridEX.RootTable.Groups.Count > 0 Then
					usrGridExGeneric.GridEX.GroupByBoxVisible = True
				End If

				' CurrentGridEXColumn is updated only when there is exactly one sort key. With
				' zero or several keys it keeps its previous value.
				If cGridEX.RootTable.SortKeys.Count = 1 Then
					CurrentGridEXColumn = cGridEX.RootTable.SortKeys.Item(0).Column
				End If

				If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
					cGridEX.ScrollBarWidth = 32
				End If

				' Only the exact value "FALSE" turns italics off for every header. Any other value
				' marks each column whose DataMember does not start with EntityName
				' (case-insensitive) as italic and non-editable. For example, with EntityName
				' "Contact", "Company.Name" becomes italic and read-only, while "Contact.Name"
				' stays plain.
				If (PreferencesEntity.GetValue(EntityViewMode.ToString + "." + EntityTabMode.ToString + ".ParentFields.Italic") = "FALSE") Then
					For Each gc As Janus.Windows.GridEX.GridEXColumn In cGridEX.RootTable.Columns
						gc.HeaderStyle.FontItalic = Janus.Windows.GridEX.TriState.False
					Next
				Else
					For Each gc As Janus.Windows.GridEX.GridEXColumn In cGridEX.RootTable.Columns
						If gc.DataMember.ToUpper.StartsWith(EntityName.ToUpper) Then
							gc.HeaderStyle.FontItalic = Janus.Windows.GridEX.TriState.False
						Else
							gc.HeaderStyle.FontItalic = Janus.Windows.GridEX.TriState.True
							gc.EditType = Janus.Windows.GridEX.EditType.NoEdit
						End If
					Next
				End If

				' This exact color marks highlighted parent fields, so the Else branch below can
				' recognise and clear it.
				Dim LightYellowColor As Color = Color.FromArgb(252, 251, 250)

				' Only parent-field columns whose back color is white or unset are tinted, so a
				' color set on purpose is kept.
				If (PreferencesEntity.GetValue(EntityViewMode.ToString + "." + EntityTabMode.ToString + ".ParentFields.HighLight") = "TRUE") Then
					For Each gc As Janus.Windows.GridEX.GridEXColumn In cGridEX.RootTable.Columns
						If Not gc.DataMember.ToUpper.StartsWith(EntityName.ToUpper) Then
							If gc.CellStyle.BackColor = Color.White Or gc.CellStyle.BackColor = Nothing Then
								gc.CellStyle.BackColor = LightYellowColor
							End If
						End If
					Next
				Else
					' When highlighting is off, any column still carrying the marker color is
					' reset to unset. This undoes a tint left by an earlier highlighted pass.
					For Each gc As Janus.Windows.GridEX.GridEXColumn In cGridEX.RootTable.Columns
						If gc.CellStyle.BackColor = LightYellowColor Then
							gc.CellStyle.BackColor = Nothing
						End If
					Next
				End If

				' An automatic filter row replaces the filter panel, which is hidden. In other
				' modes the panel is refreshed only when the filter editor holds a condition.
				If cGridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then

					FilterRowUpdateUI(cGridEX.FilterMode)

					uiPanelFilter.Visible = False

				Else

					If Not FilterEditorJanus.FilterCondition Is Nothing Then
						FilterPanelUpdate(True)
					End If

				End If

				' Group-header totals are synced again after the preference steps, using the same
				' rules as SetGridExEditTypes. Only visible columns are visited, so totals for
				' hidden columns are left as loaded.
				For Each gc As Janus.Windows.GridEX.GridEXColumn In cGridEX.RootTable.Columns
					If gc.Visible Then
						gc.CellToolTipText = ""
						If gc.AggregateFunction <> Janus.Windows.GridEX.AggregateFunction.None Then
							Dim groupheadertotal As New Janus.Windows.GridEX.GridEXGroupHeaderTotal(gc, gc.AggregateFunction)
							groupheadertotal.Key = gc.DataMember
							groupheadertotal.ColumnAlign = gc

							groupheadertotal.FormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
							groupheadertotal.FormatStyle.BackColor = Color.Aqua
							groupheadertotal.TotalPrefix = ""
							groupheadertotal.TotalSuffix = ""
							groupheadertotal.TotalFormatMode = Janus.Windows.GridEX.FormatMode.UseIFormattable
							groupheadertotal.TotalFormatString = "n0"
							If usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.IndexOf(groupheadertotal.Key) = -1 Then
								usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.Add(groupheadertotal)
							End If
						Else
							For Each gct As Janus.Windows.GridEX.GridEXGroupHeaderTotal In usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals
								If gct.Key = gc.DataMember Then
									usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.Remove(gct)
									Exit For
								End If
							Next
						End If
					End If
				Next
				' The total row is switched on whenever a layout file was loaded.
				usrGridExGeneric.GridEX.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
			Else
				LayoutAddColumnsDefault()
			End If

			' Edit mode comes from the entity's EditSwitch preference on both paths.
			GridexSetEditMode(PreferencesEntity.GetValue("EditSwitch"))

			' Saved sort criteria go to ListAloneSortCriteria for an individual entity view,
			' otherwise to EntitySortCriteria.
			If EntityViewMode = EntityViewMode.IndividualEntity Then
				ListAloneSortCriteria = LoadSortCriteriaFromPreference()
			Else
				EntitySortCriteria = LoadSortCriteriaFromPreference()
			End If

			cGridEX.Focus()

		Catch ex As Exception
			' Failures in path building, layout loading or preference steps are logged here, and
			' the steps after the failure are skipped.
			LogError.Write(ex, "LayoutLoadGridEx")
		End Try

	End Sub

#End Region


End Class
