' Ties the visual query builder, a plain-text SQL editor and the report's table list to one
' another inside the report designer form. Builder events decide which table links may be created
' and record each added column in the report's ReportDataSet string, a delimited list of
' table-info entries that several methods here split, edit and rejoin. SQL from the builder is
' copied into the rich-edit control for display, and UpdateQueryUI pushes edited text back into
' the builder. Nested classes open subreports in a new designer on double-click and intercept the
' save commands.
Option Infer On

Imports ActiveDatabaseSoftware.ActiveQueryBuilder

Imports DevExpress
Imports DevExpress.XtraReports
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.MessageHelper

Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraReports.Design.MouseTargets
Imports DevExpress.XtraReports.UI

Partial Public Class frmReportDesigner
	Inherits DevExpress.XtraBars.Ribbon.RibbonForm

	''' <summary>
	''' Rich-edit control used as the SQL text editor: LoadSQLStringIntoSyntaxEditor fills it, and
	''' UpdateQueryUI reads its Text back into QueryBuilder1.
	''' </summary>
	Private WithEvents SyntaxEditorControl1 As DevExpress.XtraRichEdit.RichEditControl

#Region " Query Building "

	''' <summary>
	''' Joins a child table to a parent table in the active union subquery, adding either table to
	''' the FROM clause first if no instance of it is there yet.
	''' </summary>
	Private Sub AddRelationShipQueryTables( _
			ByVal TableNameParent As String, _
			ByVal RelationColumnParent As String, _
			ByVal ChildTableName As String, _
			ByVal RelationColumnChild As String _
		)

		Try

			' Parent table
			Dim unionSubQuery As UnionSubQuery
			Dim fromClause As DatasourceGroup
			' Table names are parsed into qualified names for the FROM-clause lookup, while the
			' raw column strings, not ColParent or ColChild, are what AddLink receives.
			Dim TblParent As SQLQualifiedName = QueryBuilder1.SQLContext.ParseQualifiedName(TableNameParent)
			Dim ColParent As SQLQualifiedName = QueryBuilder1.SQLContext.ParseQualifiedName(RelationColumnParent)

			' Child table
			Dim TblChild As SQLQualifiedName = QueryBuilder1.SQLContext.ParseQualifiedName(ChildTableName)
			Dim ColChild As SQLQualifiedName = QueryBuilder1.SQLContext.ParseQualifiedName(RelationColumnChild)
			Dim ctrl As DataSourceControl

			unionSubQuery = Me.QueryBuilder1.ActiveSubQuery.ActiveUnionSubquery
			fromClause = unionSubQuery.FromClause
			' See if the table(s) exists
			Dim ChildTables As ArrayList = New ArrayList
			' FindTablesByDBName fills the list with every instance of the table already in FROM,
			' so a table added twice under different aliases yields two entries.
			fromClause.FindTablesByDBName(TblChild, ChildTables)
			If ChildTables.Count = 0 Then
				' The child is added before the parent, so a new child appears in the FROM clause
				' ahead of a new parent.
				ChildTables.Add(unionSubQuery.AddObject(TblChild, Nothing))
			End If

			Dim ParentTables As ArrayList = New ArrayList
			fromClause.FindTablesByDBName(TblParent, ParentTables)
			If ParentTables.Count = 0 Then
				ParentTables.Add(unionSubQuery.AddObject(TblParent, Nothing))
			End If

			Dim dsChildLeft As DataSource
			Dim dsParentRight As DataSource
			Dim i As Integer
			Dim j As Integer
			' Each child instance gets a link to ParentTables(0), because j is never assigned and
			' stays 0; with two child aliases and one parent this creates two links to the same
			' parent.
			For i = 0 To ChildTables.Count - 1
				dsChildLeft = DirectCast(ChildTables(i), DataSource)
				dsParentRight = DirectCast(ParentTables(j), DataSource)
				unionSubQuery.AddLink(dsParentRight, RelationColumnParent, dsChildLeft, RelationColumnChild)
			Next

		Catch ex As Exception
			LogError.Write(ex, "AddRelationShipQueryTables")
		End Try

	End Sub

	' Decide whether a link being created between two tables is allowed
	Private Sub queryBuilder1_LinkCreating(ByVal sender As QueryBuilder, ByVal unionSubQuery As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal fromDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal fromField As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByVal toDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal toField As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByVal correspondingMetadataRelation As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataRelation, ByRef abort As Boolean)

		Try

			Dim strLinkingTables As String
			Dim strLinkingTables2 As String

			' Once the report has a ReportDataSet, every new link is refused, whatever the source.
			If Me.Report.ReportDataSet <> String.Empty Then
				abort = True
			Else
				' Throw away this routine if the control is not the MetadataTree.
				If Not TypeOf sender.ActiveControl Is ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataTree Then Exit Sub

				' Target field names listed here are refused outright; ParentEntityID and any
				' unlisted field get a confirmation prompt instead.
				Select Case toField.NameStr
					Case "CREATE_DATE"
						abort = True
					Case "EDIT_DATE"
						abort = True
					Case "IS_PRIVATE"
						abort = True
					Case "PRIVATE"
						abort = True
					Case "IS_PRIVATE"
						abort = True
					Case "LAST_EDITED_BY"
						abort = True
					Case "RECORD_CREATOR"
						abort = True
					Case "RECORD_MANAGER"
						abort = True
					Case "ChildEntityID"
						abort = True
					Case "ChildEntityName"
						abort = True
					Case "ColorInList"
						abort = True
					Case "PositionInList"
						abort = True
					Case "Completed"
						abort = True
					Case "ParentEntityID"

						' Builds text such as 'Orders.CustomerID =  Customers.ID' from the names
						' the data sources have in the query.
						strLinkingTables = "'" & fromDatasource.NameInQuery & "." & fromField.NameStr & " =  " & toDatasource.NameInQuery & "." & toField.NameStr & "'"

						' The prompt defaults to No, so pressing Enter cancels the link.
						If MessageBox.Show("Add relationship " & strLinkingTables & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
							abort = True
						End If

					Case "ParentEntityName"
						abort = True

					Case Else
						strLinkingTables2 = "'" & fromDatasource.NameInQuery & "." & fromField.NameStr & " =  " & toDatasource.NameInQuery & "." & toField.NameStr & "'"

						If MessageBox.Show("Add relationship " & strLinkingTables2 & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
							abort = True
						End If
				End Select
			End If
		Catch ex As Exception
			LogError.Write(ex, "LinkOptions_Updated")
		End Try

	End Sub

#End Region

#Region " Syntax Editor for SQL text "

	''' <summary>
	''' Writes the SQL to a randomly named temporary file, loads that file into the editor as plain
	''' text and then deletes it; if the file was not created, the editor keeps its old content.
	''' </summary>
	Private Sub LoadSQLStringIntoSyntaxEditor(ByVal str As String)

		Try

			Dim tmp As String = System.IO.Path.GetTempPath() & System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName()) & ".vb"
			Global.Gallanex.Common.Utilities.Computer.SaveTextToFile(str, tmp)

			If System.IO.File.Exists(tmp) Then
				SyntaxEditorControl1.LoadDocument(tmp, DevExpress.XtraRichEdit.DocumentFormat.PlainText)
				System.IO.File.Delete(tmp)
			End If

		Catch ex As Exception
			LogError.Write(ex, "LoadSQLStringIntoSyntaxEditor")
		End Try

	End Sub

	''' <summary>
	''' Sets up the editor document for SQL: monospaced font, line numbering, a very wide page and
	''' regular tab stops, all inside one BeginUpdate/EndUpdate pair.
	''' </summary>
	Private Sub SyntaxEditorControl1_InitializeDocument(ByVal sender As Object, ByVal e As EventArgs)
		Dim doc As Document = SyntaxEditorControl1.Document
		doc.BeginUpdate()
		Try
			doc.DefaultCharacterProperties.FontName = "Courier New"
			doc.DefaultCharacterProperties.FontSize = 10.0F

			' A 100-inch page width keeps long SQL lines from wrapping in the editor.
			doc.Sections(0).Page.Width = DevExpress.XtraRichEdit.Utils.Units.InchesToDocumentsF(100.0F)
			doc.Sections(0).LineNumbering.CountBy = 1
			doc.Sections(0).LineNumbering.RestartType = LineNumberingRestart.Continuous
			' Tab spacing equals the measured width of four spaces in the default font.
			Dim tabWidth As System.Drawing.SizeF = SyntaxEditorControl1.MeasureSingleLineString("    ", doc.DefaultCharacterProperties)
			' Set the default tab size 
			Dim tabs As TabInfoCollection = doc.Paragraphs(0).BeginUpdateTabs(True)
			Try
				' Adds 30 stops at multiples of that width; if four spaces measure 24 units, the
				' stops fall at 24, 48, up to 720.
				For i As Integer = 1 To 30
					Dim tab As New TabInfo()
					tab.Position = i * tabWidth.Width
					tabs.Add(tab)
				Next i
			Finally
				doc.Paragraphs(0).EndUpdateTabs(tabs)
			End Try
		Finally
			doc.EndUpdate()
		End Try
	End Sub

#End Region

	''' <summary>
	''' Runs when the plain-text builder's SQL changes and mirrors the new text into the editor
	''' under a wait cursor.
	''' </summary>
	Private Sub plainTextSQLBuilder1_SQLUpdated(ByVal sender As Object, ByVal e As EventArgs)
		Try

			Cursor.Current = Cursors.WaitCursor
			LoadSQLStringIntoSyntaxEditor(plainTextSQLBuilder1.SQL)

		Catch ex As Exception
			LogError.Write(ex, "plainTextSQLBuilder1_SQLUpdated")
		End Try
	End Sub

	''' <summary>
	''' Copies the editor's SQL into QueryBuilder1; returns True on success and False after showing
	''' a warning if the builder throws, usually on text it cannot parse.
	''' </summary>
	Private Function UpdateQueryUI() As Boolean

		Try
			' Put the text on a single line
			SyntaxEditorControl1.Focus()
			' Processes pending window messages after focusing the editor, before its Text is
			' read.
			Application.DoEvents()
			' Only line-feed characters become spaces; other characters, carriage returns
			' included, are left in place.
			Dim strNewSyntax As String = SyntaxEditorControl1.Text.Replace(ControlChars.Lf, " ")
			' The comparison ignores case, so a change only in letter case is not pushed to the
			' builder and does not mark the report changed.
			If QueryBuilder1.SQL.ToUpper <> strNewSyntax.ToUpper Then
				QueryBuilder1.SQL = strNewSyntax
				If Not DesignPanel Is Nothing Then
					' Flags the design panel so the report counts as modified after the query text
					' changes.
					DesignPanel.ReportState = ReportState.Changed
				End If
			End If
			Return True

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Parsing error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try

		Return False

	End Function

	Private Function UpdateTableUI() As Boolean

		Try

			Return True

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Parsing error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try

		Return False

	End Function

#Region " Metadata Context Menu "


	''' <summary>
	''' Adds an "Extended Properties" item only when the menu belongs to a data source control whose
	''' owner is a DataSourceObject.
	''' </summary>
	Private Sub queryBuilderTables_ValidateContextMenu(ByVal control As System.Windows.Forms.Control, ByVal owner As ActiveDatabaseSoftware.ActiveQueryBuilder.ControlOwner, ByVal menu As System.Windows.Forms.ContextMenu)

		Try

			Dim bOK As Boolean = ((TypeOf control Is DataSourceControl) AndAlso (TypeOf owner Is DataSourceObject))
			If bOK Then
				Dim item As MenuItem = menu.MenuItems.Add("Extended Properties", New EventHandler(AddressOf MenuExtenededProperties_Click))
				' The owner goes into Tag so the click handler can recover which data source the
				' menu was opened on.
				item.Tag = owner
			End If

		Catch ex As Exception
			LogError.Write(ex, "queryBuilderTables_ValidateContextMenu")
		End Try

	End Sub

	''' <summary>
	''' Finds the ReportDataSet entry for the clicked data source, edits it in frmExtendedProperties
	''' and, on OK, writes the whole list back with that entry replaced.
	''' </summary>
	Private Sub MenuExtenededProperties_Click(ByVal sender As Object, ByVal e As EventArgs)

		Try
			' OK, get the underlying object that we activated this against
			Dim owner As DataSourceObject = DirectCast(DirectCast(sender, MenuItem).Tag, DataSourceObject)

			Dim TableInfoArray As String() = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
			Dim CurrentTable As TableInfoClass = Nothing
			For k As Integer = 0 To TableInfoArray.Length - 1
				Dim t As New TableInfoClass(TableInfoArray(k))

				' Entries match on alias when one is set, otherwise on table name, ignoring case;
				' an entry with table Orders and alias O matches a data source named "o".
				If IIf(t.AliasName = String.Empty, t.TableName, t.AliasName).ToUpper = owner.DataSourceName.ToUpper Then
					CurrentTable = t
					Exit For
				End If
			Next

			' Nothing happens when no entry matches the data source.
			If Not CurrentTable Is Nothing Then
				Dim frm As New frmExtendedProperties(CurrentTable)

				If frm.ShowDialog = DialogResult.OK Then
					Dim newTableInfo As String = String.Empty
					' The list is rebuilt in its original order; every matching entry, not only
					' the first, is replaced by the dialog's edited object.
					For k As Integer = 0 To TableInfoArray.Length - 1
						CurrentTable = New TableInfoClass(TableInfoArray(k))
						If IIf(CurrentTable.AliasName = String.Empty, CurrentTable.TableName, CurrentTable.AliasName).ToUpper = owner.DataSourceName.ToUpper Then
							' The delimiter is put only between entries, so no leading separator
							' appears.
							newTableInfo = newTableInfo & IIf(newTableInfo = String.Empty, "", TableInfoClass.delimiterTable) & CType(frm.SelectedObject, TableInfoClass).getTableInfoString
						Else
							newTableInfo = newTableInfo & IIf(newTableInfo = String.Empty, "", TableInfoClass.delimiterTable) & CurrentTable.getTableInfoString
						End If

					Next

					Me.Report.ReportDataSet = newTableInfo
				End If

			End If

		Catch ex As Exception
			LogError.Write(ex, "queryBuilderTables_ValidateContextMenu")
		End Try
	End Sub

	''' <summary>
	''' Records a column added to a data source in the matching table's comma-separated Columns
	''' list, stored upper-cased, then rewrites ReportDataSet.
	''' </summary>
	Private Sub queryBuilderTables_DatasourceFieldAdding(ByVal sender As QueryBuilder, ByVal unionSubQuery As UnionSubQuery, ByVal datasource As DataSource, ByVal field As MetadataField, ByRef abort As Boolean)
		Try
			' Get the Table info and update it for the current table
			Dim AliasName As String
			Dim TableInfoArray As String() = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
			Dim CurrentTable As TableInfoClass = Nothing
			For k As Integer = 0 To TableInfoArray.Length - 1
				CurrentTable = New TableInfoClass(TableInfoArray(k))

				' Unlike the context-menu handler, this match uses the table name only and ignores
				' the alias.
				If CurrentTable.TableName.ToUpper = datasource.DataSourceName.ToUpper Then
					' Check if the column is in the list
					If Array.IndexOf(CurrentTable.Columns.ToUpper.Split(","c), field.NameStr.ToUpper) < 0 Then
						If CurrentTable.Columns = String.Empty Then
							CurrentTable.Columns = field.NameStr.ToUpper
						Else
							CurrentTable.Columns = CurrentTable.Columns & "," & field.NameStr.ToUpper
						End If

					End If
					Exit For
				End If

			Next

			' AliasName holds the rebuilt ReportDataSet string, not an alias.
			AliasName = String.Empty
			For k As Integer = 0 To TableInfoArray.Length - 1
				Dim OtherTable As TableInfoClass = New TableInfoClass(TableInfoArray(k))
				' Every entry with the matching table name is replaced by the updated
				' CurrentTable; when no entry matched above, none matches here either, and the
				' string is rebuilt from the original entries.
				If OtherTable.TableName.ToUpper = datasource.DataSourceName.ToUpper Then OtherTable = CurrentTable
				AliasName = AliasName & IIf(AliasName = String.Empty, "", TableInfoClass.delimiterTable) & OtherTable.getTableInfoString
			Next

			Me.Report.ReportDataSet = AliasName

		Catch ex As Exception
			LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
		End Try
	End Sub


#End Region

	''' <summary>
	''' Returns the name itself if it is free, otherwise the first name with a numeric suffix that
	''' no table or alias uses; with Orders and Orders1 taken, the result is Orders2.
	''' </summary>
	Private Function getUniqueTablename(ByVal ChildTableName As String, ByVal TableInfoArray As String()) As String

		Try
			Dim i As Integer = 0

			Dim NewChildTableName As String = ChildTableName & IIf(i = 0, "", i.ToString)

			Do While tableInDataSet(NewChildTableName, TableInfoArray) = True

				i = i + 1
				NewChildTableName = ChildTableName & IIf(i = 0, "", i.ToString)

			Loop
			Return NewChildTableName

		Catch ex As Exception
			LogError.Write(ex, "getUniqueTablename")
		End Try
		' If any step throws, the error is logged and the unmodified name is returned.
		Return ChildTableName
	End Function

	''' <summary>
	''' True when the name equals any entry's table name or alias.
	''' </summary>
	Private Function tableInDataSet(ByVal ChildTableName As String, ByVal TableInfoArray As String()) As Boolean

		Dim t As TableInfoClass
		For k As Integer = 0 To TableInfoArray.Length - 1
			t = New TableInfoClass(TableInfoArray(k))
			' Table and alias names match without regard to case.
			If ChildTableName.ToUpper = t.TableName.ToUpper OrElse String.Equals(ChildTableName, t.AliasName, StringComparison.OrdinalIgnoreCase) Then
				Return True
			End If
		Next

		Return False
	End Function

#Region " LEGACY not used "

	Private Sub QueryBuilder1_Load_1(ByVal sender As Object, ByVal e As EventArgs)

	End Sub
#End Region

	''' <summary>
	''' Swaps in a custom mouse target for subreport controls and leaves every other control to the
	''' base service.
	''' </summary>
	Public Class MyMouseTargetService
		Inherits MouseTargetService
		''' <summary>
		''' Caches one target per subreport control, so repeated lookups return the same instance.
		''' </summary>
		Private dict As New Dictionary(Of DevExpress.XtraReports.UI.XRControl, IMouseTarget)()
		Private provider As IServiceProvider
		Public Sub New(ByVal servProvider As IServiceProvider)
			MyBase.New(servProvider)
			provider = servProvider
		End Sub
		Public Overrides Function GetMouseTarget(ByVal control As DevExpress.XtraReports.UI.XRControl) As IMouseTarget
			If TypeOf control Is XRSubreport Then
				If Not dict.ContainsKey(control) Then
					dict.Add(control, New MySubreportMouseTarget(control, provider))
				End If
				Return dict(control)
			End If
			Return MyBase.GetMouseTarget(control)
		End Function
	End Class

	Public Class MySubreportMouseTarget
		Inherits SubreportMouseTarget
		Public Sub New(ByVal xrControl As DevExpress.XtraReports.UI.XRControl, ByVal servProvider As IServiceProvider)
			MyBase.New(xrControl, servProvider)
		End Sub
		''' <summary>
		''' Opens the subreport's layout file in a new designer window, copying the database and
		''' connection string from the root report.
		''' </summary>
		Public Overrides Sub HandleDoubleClick(ByVal sender As Object, ByVal e As DevExpress.XtraReports.Design.BandMouseEventArgs)
			Try

				Dim ReportFile As New Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT
				ReportFile.LoadLayout(CType(XRControl, XRSubreport).ReportSourceUrl)
				ReportFile.ReportPath = CType(XRControl, XRSubreport).ReportSourceUrl
				' If the root report is not an XtraReportACT, TryCast gives Nothing, the member
				' access throws, and the error is logged without opening a form.
				ReportFile.CurrentDatabase = TryCast(Me.RootReport, Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT).CurrentDatabase
				ReportFile.CurrentConnectionString = TryCast(Me.RootReport, Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT).CurrentConnectionString

				Dim frm As New frmReportDesigner(ReportFile, Data.SecurityRoles.AllUsers, GallanexEnumorators.ProductMode.RM, False)
				System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
				frm.Show()

			Catch ex As Exception
				LogError.Write(ex, "LoadRepxFile:ribbonForm")
			End Try

		End Sub

	End Class


	''' <summary>
	''' Takes over the designer's save commands, using the design panel, reports folder and filter
	''' container passed in at construction.
	''' </summary>
	Public Class SaveCommandHandler
		Implements ICommandHandler
		Private panel As XRDesignPanel
		Private CurrentReportsFolder As String
		Private FilterControlContainer As ControlContainer

		Public Sub New(ByVal panel As XRDesignPanel, ByVal CurrentReportsFolder As String, ByVal FilterControlContainer As ControlContainer)
			Me.panel = panel
			Me.CurrentReportsFolder = CurrentReportsFolder
			Me.FilterControlContainer = FilterControlContainer
		End Sub

		''' <summary>
		''' Commands other than the three save commands are left untouched; for those three, handled
		''' follows SaveReport's result, so a True result stops the designer's own save from
		''' running.
		''' </summary>
		Public Overridable Sub HandleCommand(ByVal command As ReportCommand, ByVal args() As Object, ByRef handled As Boolean) Implements ICommandHandler.HandleCommand
			If Not CanHandleCommand(command) Then
				Return
			End If
			If (SaveReport()) Then
				handled = True
			Else
				handled = False
			End If
		End Sub

		Public Overridable Function CanHandleCommand(ByVal command As ReportCommand) As Boolean Implements ICommandHandler.CanHandleCommand
			Return command = ReportCommand.SaveFile OrElse command = ReportCommand.SaveFileAs OrElse command = ReportCommand.SaveAll
		End Function

		Private Function SaveReport() As Boolean

			Return True

		End Function

	End Class

End Class
