' Keeps two XML-backed rule sets for this view in step with disk and with the grids. The query
' rules are rebuilt from the query files in the workgroup Queries folder. The color rules are
' loaded from the preferences color rules file (seeded with per-table defaults when absent),
' turned into format conditions, shown in GridEX_ColorRules and applied to the main grid. The rule
' grid's load, format and checkbox events read and write the same oDSColorsRule and AryColorRules
' state, and a checkbox change saves the file and refreshes. In Math mode, column totals of the
' main grid are written back into the current contact's fields.
#Region " imports "
Imports System.IO
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
#End Region
Partial Public Class usrViewGeneric : Inherits System.Windows.Forms.UserControl


#Region " Class Level Declarations "

#End Region
#Region " XML Files Related "
	'Queries
	Private Sub LoadXMLFile_Queries(ByVal QueryFilename As String)
		'/// Clear Rules
		Me.oDSQueries.Tables("Rules").Rows.Clear()
		' Rules rows are cleared first so that rows read from the file are not added on top of old
		' ones. A missing file is created from the empty schema, so the later WriteXml always has
		' a target.
		Try
			'/// Create the file if not exist ///
			If File.Exists(QueryFilename) = True Then
				Try
					Me.oDSQueries.ReadXml(QueryFilename)
					'/// delete rows with no query ///
					For Each row As DataRow In Me.oDSQueries.Tables(0).Rows
						' Only the first row with no KEY is marked deleted; the loop stops there.
						' Any read error is swallowed and the sync below still runs.
						If row.Item("KEY") Is System.DBNull.Value Then
							row.Delete()
							Exit For
						End If
					Next
				Catch ex As Exception
				End Try
			Else
				Me.oDSQueries.WriteXml(QueryFilename, XmlWriteMode.WriteSchema)
			End If

			'/// Add missing queries ///
			Dim MyQueryExt As String = ".QRY"
			' The query file extension depends on the host table: Contact .QRY, Company .CRY,
			' Group .GRY, Opportunity .ORY. Any other table keeps the .QRY default.
			Select Case HostTableName
				Case ACTData.ACTTableName.Contact
					MyQueryExt = ".QRY"
				Case ACTData.ACTTableName.Company
					MyQueryExt = ".CRY"
				Case ACTData.ACTTableName.Group
					MyQueryExt = ".GRY"
				Case ACTData.ACTTableName.Opportunity
					MyQueryExt = ".ORY"
			End Select

			'/// Check for missing queries
			Dim KeyArray As New ArrayList
			' Rows whose query file is gone are gathered first and removed afterwards, because
			' removing rows while a For Each walks the same collection would throw.
			For Each row As Object In Me.oDSQueries.Tables("Rules").Rows
				If Not System.IO.File.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString +
											   "\Queries\" + row("Key") + MyQueryExt) Then
					KeyArray.Add(row)
				End If
			Next

			'/// Remove missing queries
			For i As Int32 = 0 To KeyArray.Count - 1 Step 1
				Me.oDSQueries.Tables("Rules").Rows.Remove(KeyArray.Item(i))
			Next
			' Commits the removals so that the saved file holds only rows that match an existing
			' query file.
			Me.oDSQueries.Tables("Rules").AcceptChanges()

			'/// Add New Queries if missing ///
			Dim di As New IO.DirectoryInfo(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
			Dim aryFi As IO.FileInfo() = di.GetFiles("*" & MyQueryExt)
			For Each fi As System.IO.FileInfo In aryFi
				Dim FoundIt As Integer = 0
				For Each row As DataRow In Me.oDSQueries.Tables("Rules").Rows
					' Every extension here is four characters long, dot included, so dropping the
					' last four characters gives the key, e.g. "Leads.QRY" becomes "Leads".
					If row.Item("Key") = fi.Name.Substring(0, fi.Name.Length - 4) Then
						FoundIt = 1
						Exit For
					End If
				Next
				If FoundIt = 0 Then
					Dim newitemrow As DataRow = Me.oDSQueries.Tables("Rules").NewRow
					' A query file with no matching row is added as a disabled rule with
					' FilterType "Lookup-!", so new queries show up but filter nothing until
					' enabled.
					newitemrow.Item("isEnabled") = False
					newitemrow.Item("Key") = fi.Name.Substring(0, fi.Name.Length - 4)
					newitemrow.Item("FilterType") = "Lookup-!"
					Me.oDSQueries.Tables("Rules").Rows.Add(newitemrow)
				End If
			Next
			' The synced table is saved with its schema, so the next ReadXml restores column types
			' as well as rows.
			Me.oDSQueries.WriteXml(QueryFilename, XmlWriteMode.WriteSchema)
		Catch ex As Exception
			LogError.Write(ex, "LoadXMLFile_Queries")
		End Try
	End Sub

#End Region

#Region " GridEx_ColorsRules Events : Mouse Right"

	''' <summary>
	''' A right-click opens the shared context menu only over data rows; clicks on the group-by box
	''' or the header do nothing.
	''' </summary>
	Private Sub GridEX_ColorRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_ColorRules.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			Dim ga As GridArea = GridEX_ColorRules.HitTest(e.X, e.Y)
			If ga = Janus.Windows.GridEX.GridArea.GroupByBox Then
			ElseIf ga = Janus.Windows.GridEX.GridArea.Header Then
			Else
				Me.mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
				Me.mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
				Me.mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
				Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False

				' The menu items are shared, so each Tag records which grid opened them for the
				' handlers that act on the selection.
				Me.mnuSelectAll.Tag = "GridEX_ColorRules"
				Me.mnuSelectNone.Tag = "GridEX_ColorRules"
				Me.mnuSelectorRefresh.Tag = "GridEX_ColorRules"
				Me.ContextMenuPanelGeneric.Show(Me)
			End If
		End If
	End Sub

#End Region

#Region " GridEx_ColorsRules Events : Mouse Double Click "

	Private Sub GridEX_ColorRules_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_ColorRules.DoubleClick
		' Passes the grid's current Row and FirstRow to OpenColorRules through late binding on
		' sender.
		OpenColorRules(sender.Row, sender.FirstRow)
	End Sub

#End Region

#Region " GridEx_ColorsRules Events : Editors "

	Private Sub GridEX_ColorRules_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridEX_ColorRules.CellValueChanged
		Try
			' Only the selector (checkbox) column counts. Its checked state is copied into every
			' Rules row with the same Key, and the file is rewritten at once.
			If e.Column.ActAsSelector Then
				Dim myValue As Boolean = False
				myValue = Me.GridEX_ColorRules.GetRow.IsChecked
				Dim KeyName As String = Me.GridEX_ColorRules.GetRow.DataRow.Key
				For Each row As System.Data.DataRow In Me.oDSColorsRule.Tables("Rules").Rows
					If row.Item("Key") = KeyName Then
						row.Item("isEnabled") = myValue
					End If
				Next
				Me.oDSColorsRule.WriteXml(Me.PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
				' Ctrl or Shift held alone marks a multi-select in progress, so the refresh is
				' deferred through NeedToRefreshAfterSelectingMultiples. The test is an exact
				' match, so with Ctrl+Shift held together the list refreshes straight away.
				If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
					Me.RefreshList()
				Else
					NeedToRefreshAfterSelectingMultiples = True
				End If
			End If
		Catch ex As System.Exception
			LogError.Write(ex, "GridEX_ColorRules_CellValueChanged")
		End Try
	End Sub

#End Region

#Region " GridEx_ColorsRules Events : Formatter "

	Private Sub GridEX_ColorRules_FormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridEX_ColorRules.FormattingRow
		Try
			If e.Row.RowType = RowType.Record Then
				Dim frmStyleAdd As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
				frmStyleAdd = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
				' Each rule row is drawn with a copy of its own format style, so the list previews
				' the colors the rule applies.
				e.Row.RowStyle = New GridEXFormatStyle(frmStyleAdd.FormatStyle)
			End If
		Catch ex As System.Exception
			LogError.Write(ex, "GridEX_ColorRules_FormattingRow")
		End Try
	End Sub

#End Region

#Region " GridEx_ColorsRules Events : Loading "

	Private Sub GridEX_ColorRules_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridEX_ColorRules.LoadingRow
		Try
			' Syncs the row checkbox with the rule's Enabled flag when the row loads.
			If e.Row.RowType = RowType.Record Then e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
		Catch ex As System.Exception
			LogError.Write(ex, "GridEX_ColorRules_LoadingRow")
		End Try
	End Sub

#End Region

#Region " Refresh Entity Options : Math "

	Private Sub RefreshMath()
		Try
			' Returns quietly until the entity items are loaded; Schedule mode never writes
			' totals.
			If Me.oDSEntityItems Is Nothing Then
				Exit Sub
			End If
			If Me.oDSEntityItems.Tables("EntityItems") Is Nothing Then
				Exit Sub
			End If
			Select Case Me.EntityViewMode
				Case GallanexEnumorators.EntityViewMode.Schedule
					Exit Sub
				Case GallanexEnumorators.EntityViewMode.Math
					For Each col As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
						If Not col.HeaderToolTip Is Nothing Then
							If col.HeaderToolTip <> String.Empty Then
								Dim FieldName As String = String.Empty
								Try
									' The field name is the text between the first "[" and the
									' first "]" of the header tooltip, e.g. "Sum of [Revenue]"
									' gives "Revenue". With no brackets the length works out to
									' -1, Substring throws, and FieldName stays empty.
									FieldName = col.HeaderToolTip.Substring(col.HeaderToolTip.IndexOf("[") + 1, col.HeaderToolTip.IndexOf("]") - (col.HeaderToolTip.IndexOf("[") + 1))
								Catch ex As Exception
								End Try
								Dim oFilter As New GridEXFilterCondition
								' The field is looked up by display name; if none is found, the
								' column is skipped.
								Dim oField As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, FieldName)
								If Not oField Is Nothing Then
									Select Case oField.ACTFieldType
										Case Act.Framework.Database.FieldDataType.Currency
											Dim TotalCurrency As Decimal = Me.usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, oFilter)
											' The total uses the column's own aggregate function.
											' The contact is updated only when the stored value
											' differs, which avoids needless saves.
											If oField.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> TotalCurrency Then
												oField.SetValue(Me.HostApplication.ApplicationState.CurrentContact, TotalCurrency)
												Me.HostApplication.ApplicationState.CurrentContact.Update()
											End If
										Case Act.Framework.Database.FieldDataType.Decimal
											Dim TotalDecimal As Decimal = Me.usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, oFilter)
											If oField.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> TotalDecimal Then
												oField.SetValue(Me.HostApplication.ApplicationState.CurrentContact, TotalDecimal)
												Me.HostApplication.ApplicationState.CurrentContact.Update()
											End If
										Case Act.Framework.Database.FieldDataType.Number
											Dim TotalNumber As Decimal = Me.usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, oFilter)
											' Number fields take the total as Int32;
											' Convert.ToInt32 rounds half to even, so 2.5 is
											' stored as 2 and 3.5 as 4.
											If oField.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> Convert.ToInt32(TotalNumber) Then
												oField.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Convert.ToInt32(TotalNumber))
												Me.HostApplication.ApplicationState.CurrentContact.Update()
											End If
										Case Else
											Dim TotalText As Decimal = Me.usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, oFilter)
											' All other field types get the total as text,
											' formatted with the column's FormatString.
											If oField.GetValue(Me.HostApplication.ApplicationState.CurrentContact) <> TotalText.ToString(col.FormatString) Then
												oField.SetValue(Me.HostApplication.ApplicationState.CurrentContact, TotalText.ToString(col.FormatString))
												Me.HostApplication.ApplicationState.CurrentContact.Update()
											End If
									End Select
								End If
							End If
						End If
					Next
			End Select
		Catch ex As Act.Framework.PermissionDeniedException
			' A permission error is shown to the user; any other error is only logged.
			MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Hand)
		Catch ex As System.Exception
			LogError.Write(ex, "RefreshMath")
		End Try
	End Sub

#End Region

#Region " Refresh Entity Options : Color Rules Events  "

	Private Sub RefreshColors(ByVal ColorFilename As String, ByVal lUpdateSchedule As Boolean)
		Try
			' Loads from the preferences file path; ColorFilename is used only in the error log
			' text.
			LoadXMLFile_ColorRules(Me.PreferencesEntity.ColorRulesFileName)
			Me.AryColorRules = New ArrayList
			For Each row As System.Data.DataRow In Me.oDSColorsRule.Tables("Rules").Rows
				Try
					' A rule that cannot be built into a format condition is disabled in the table
					' and logged; the remaining rules still load.
					Me.AryColorRules.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBaseCon(Me.usrGridExGeneric.GridEX, row, 0))
				Catch ex As Exception
					row.Item("isEnabled") = False
					row.AcceptChanges()
					LogError.Write(ex, "AryColorRules.Add")
				End Try
			Next
			Dim myComp As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
			' Sorts the rules with invariant-culture string comparison before binding, so the list
			' order does not change with the user's locale.
			Dim oColumnKeySort As New Gallanex.Common.GridEx.Sorting.ColumnKeySort(myComp, System.Globalization.CompareOptions.StringSort)

			' Sort using the implementation in the ColumnKeySort class.
			Me.AryColorRules.Sort(oColumnKeySort)


			'/// Bind ArrayList
			Me.GridEX_ColorRules.SetDataBinding(AryColorRules, "")

			' The main grid's conditions are rebuilt from scratch. Only enabled rules with a
			' non-null Value1 are added.
			If Not Me.usrGridExGeneric.GridEX.RootTable Is Nothing Then
				Me.usrGridExGeneric.GridEX.RootTable.FormatConditions.Clear()

				For Each frmStyleAdd As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In Me.AryColorRules
					Try
						If frmStyleAdd.Enabled Then
							If Not frmStyleAdd.Value1 Is Nothing Then
								' Operator 8 with a blank Value1 is skipped.
								If frmStyleAdd.ConditionOperator = 8 And frmStyleAdd.Value1.ToString.Trim = "" Then
								Else
									Me.usrGridExGeneric.GridEX.RootTable.FormatConditions.Add(frmStyleAdd)
								End If
							End If
						End If
					Catch ex As Exception
						' These two exception messages are ignored without logging; all others are
						' logged. The match is on the exact message text.
						If ex.Message = "Value does not fall within the expected range." Then
						ElseIf ex.Message = "Collection was modified; enumeration operation may not execute." Then
						Else
							LogError.Write(ex, "GridExBindArray:oDSFilesColors")
						End If
					End Try
				Next
			End If
		Catch ex As Exception
			If ex.Message = "Collection was modified; enumeration operation may not execute." Then
			Else
				LogError.Write(ex, "BindColorsGridEx : " & ColorFilename)
			End If
		End Try
	End Sub

#End Region

#Region " XML Files Related "
	'Color Rules
	Private Sub LoadXMLFile_ColorRules(ByVal TableName As String)
		Try
			' The parameter is a file path. When the file is missing, the Rules table is seeded
			' with the defaults for the host table type and saved. Unlisted types save whatever
			' the table already holds.
			If Not File.Exists(TableName) Then
				Dim newTable As DataTable = Me.oDSColorsRule.Tables("Rules")
				Select Case HostTableName
					Case ACTData.ACTTableName.Activity
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.ActivityTable(newTable)
					Case ACTData.ACTTableName.Contact
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.ContactTable(newTable, Me.HostFramework)
					Case ACTData.ACTTableName.ContactContact
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.ContactContactTable(newTable)
					Case ACTData.ACTTableName.Company
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.CompanyTable(newTable)
					Case ACTData.ACTTableName.Custom
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.CustomTable(newTable, Me.EntityName)
					Case ACTData.ACTTableName.Group
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.GroupTable(newTable)
					Case ACTData.ACTTableName.History
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.HistoryTable(newTable)
					Case ACTData.ACTTableName.Note
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.NoteTable(newTable)
					Case ACTData.ACTTableName.Opportunity
						Gallanex.Common.Classes.ColorRules.AddDefaultRules.OpportunityTable(newTable)
				End Select

				Me.oDSColorsRule.WriteXml(TableName, XmlWriteMode.WriteSchema)
			End If
			' The rows are always reloaded from the file, including one just written, so the table
			' matches what is on disk.
			Me.oDSColorsRule.Tables("Rules").Rows.Clear()
			Me.oDSColorsRule.ReadXml(TableName)
		Catch ex As Exception
			LogError.Write(ex, "LoadXMLFile_ColorRules : " & TableName)
		End Try
	End Sub
	''' <summary>
	''' Joins the Column2 value of each enabled row that has a non-empty Column2, each followed by a
	''' comma.
	''' </summary>
	Public Shared Function GetDataMembersColorRule(ByVal oDSColorsRule As System.Data.DataSet) As String
		Try
			Dim MyListString As String = String.Empty
			For Each row As System.Data.DataRow In oDSColorsRule.Tables("Rules").Rows
				If row.Item("Column2") IsNot System.DBNull.Value And Not row.Item("isEnabled") Is System.DBNull.Value Then
					' Both columns must be non-null before comparing, since comparing DBNull to a
					' string would throw.
					If row.Item("isEnabled") = "TRUE" And row.Item("Column2") <> String.Empty Then
						MyListString = MyListString + row.Item("Column2") + ","
					End If
				End If
			Next

			' For example, rows "Name" and "City" give "Name,City," with a trailing comma. No
			' matching rows gives an empty string, and so does an error.
			Return MyListString
		Catch ex As Exception
			LogError.Write(ex, "GetDataMembersColorRule")
			Return String.Empty
		End Try
	End Function

#End Region

End Class
