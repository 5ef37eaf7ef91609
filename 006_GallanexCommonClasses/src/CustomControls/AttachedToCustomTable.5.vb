' Builds and runs one SQL query that returns the host custom table's records, joined to the
' contact, company, group and opportunity tables and to at most one child sub-entity, depending on
' which grid columns are visible. GetCustomDataSetUnified reads the table prefix of each visible
' column's DataMember to choose the joins. It writes the select, from, where and order strings
' into the shared SQLCurrent fields, runs them, and then removes duplicate host rows. Failures go
' to LogErrorRefreshData, which chooses a message or dialog from the exception text.
' RunSQLDiagnostics, reached from that dialog, rereads the same shared fields, so it shows the
' last query built.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports ACTData
Imports System.Reflection

Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports System.Drawing.Design
Imports System.Drawing

Namespace CustomControls
	Partial Public Class AttachedToCustomTable
		Inherits usrAttachedToCustomTable

#Region " Private Data Retreival with Fields From all tables selected Unified "

		''' <summary>
		''' Returns Nothing when the binding source has no current record, and a new empty DataSet
		''' after any failure. Otherwise it returns the query result with one row per host ID.
		''' WhereStringForOneRecord is passed through SQLWhereStringfromUI to build the where
		''' clause.
		''' </summary>
		Private Function GetCustomDataSetUnified(ByVal WhereStringForOneRecord As String) As DataSet
			Try
				If EntityBindingSource.Current Is Nothing Then Return Nothing
				Dim ContactVisible As Boolean = False
				Dim CompanyVisible As Boolean = False
				Dim GroupVisible As Boolean = False
				Dim OpportunityVisible As Boolean = False

				' A DataMember has the form "<TABLE> <field>", so the text before the first space
				' names the table; for example, "CONTACT Name" gives "CONTACT". The comparison is
				' case-sensitive, so only upper-case prefixes set a flag. A DataMember with no
				' space makes IndexOf return -1, and Substring then throws, which the outer Catch
				' logs.
				For Each CurrentColumn As Janus.Windows.GridEX.GridEXColumn In GridEX_CustomTables.RootTable.Columns
					If CurrentColumn.Visible Then
						Select Case CurrentColumn.DataMember.Substring(0, CurrentColumn.DataMember.ToUpper.IndexOf(" "))
							Case "CONTACT" : ContactVisible = True
							Case "COMPANY" : CompanyVisible = True
							Case "GROUP" : GroupVisible = True
							Case "OPPORTUNITY" : OpportunityVisible = True
						End Select
					End If
				Next

				' The bracketed name qualifies the host columns in join conditions. TablePrefix
				' removes spaces, so "CUSTOMER PRODUCT" gives "CUSTOMERPRODUCT", which forms both
				' the ID column name and the link table names.
				Dim HostTableFullName As String = "[" & EntityName & "]"
				Dim TablePrefix As String = EntityName.Replace(" ", "")

				' These shared fields are set before the joins are added because later steps
				' append to SQLCurrentFrom. The error handlers also read these fields.
				SQLCurrentOrder = GetSortStringFromCriteria(HostTableName)
				SQLCurrentSelect = GetSelectGroupbyStringfromGridExUnifiedv6(False, ContactVisible, CompanyVisible, GroupVisible, OpportunityVisible)
				SQLCurrentWhere = SQLWhereStringfromUI(WhereStringForOneRecord)

				Dim selectAllDescendants As Boolean = True

				Dim childDetailSubEntityName = String.Empty

				' Finds the first visible column whose table is not a core entity, not an activity
				' table and not the managed child entity, and that resolves to a custom sub-entity
				' manager. Exit For keeps that first match, so at most one sub-entity is joined.
				For Each jColumn As Janus.Windows.GridEX.GridEXColumn In GridEX_CustomTables.RootTable.Columns
					If jColumn.Visible Then
						Select Case jColumn.DataMember.Substring(0, jColumn.DataMember.ToUpper.IndexOf(" "))
							Case "CONTACT"
							Case "COMPANY"
							Case "GROUP"
							Case "OPPORTUNITY"
							Case "ACTIVITY", "TOOLKITEXTENDED_ACTV"
							Case Else

								If jColumn.DataMember.Substring(0, jColumn.DataMember.ToUpper.IndexOf(" ")).ToUpper <> ChildEntityManager.ManagedEntity.Name.ToUpper Then
									If CustomSubEntity.GetEntityManager(HostFramework, jColumn.DataMember.Substring(0, jColumn.DataMember.ToUpper.IndexOf(" ")).ToUpper) IsNot Nothing Then
										childDetailSubEntityName = jColumn.DataMember.Substring(0, jColumn.DataMember.ToUpper.IndexOf(" ")).ToUpper

										Exit For
									End If
								End If
						End Select
					End If
				Next

				' The FROM clause always starts with the host table, and each join below is
				' appended to it.
				SQLCurrentFrom = "FROM " & HostTableFullName & " "
				Dim ContactTableString As Object = TablePrefix
				' Link table names use the prefix cut to 19 characters, while the ID column keeps
				' the full prefix. For example, a 25-character prefix P gives CONTACT_ plus the
				' first 19 characters of P, joined on P + "ID".
				If ContactTableString.ToString.Length > 19 Then ContactTableString = TablePrefix.Substring(0, 19)
				Dim CompanyTableString As Object = TablePrefix
				If CompanyTableString.ToString.Length > 19 Then CompanyTableString = CompanyTableString.Substring(0, 19)

				' FULL JOIN through the link table keeps host rows that have no linked contact,
				' with null contact fields. One host row can repeat once per linked contact; the
				' de-duplication after the query removes those repeats.
				If ContactVisible Then
					If selectAllDescendants Then
						SQLCurrentFrom += "  " & _
							" " & _
									" FULL JOIN CONTACT_" & ContactTableString & " ON " & _
									HostTableFullName & "." & TablePrefix & "ID = CONTACT_" & ContactTableString & "." & TablePrefix & "ID " & _
									" " & _
									"  FULL JOIN CONTACT ON CONTACT_" & ContactTableString & ".CONTACTID = CONTACT.Contactid"
					Else
						SQLCurrentFrom += ", CONTACT, CONTACT_" & ContactTableString
						SQLCurrentWhere += " AND CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CONTACT_CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
										   " AND CONTACT_CUSTOMERPRODUCT.CONTACTID = CONTACT.Contactid "
					End If
				End If

				If CompanyVisible Then
					If selectAllDescendants Then
						SQLCurrentFrom += "  " & _
								" " & _
										" FULL JOIN COMPANY_" & CompanyTableString & " ON COMPANY_" & CompanyTableString & "." & TablePrefix & "ID = " & HostTableFullName & "." & TablePrefix & "ID" & _
										" " & _
										"  FULL JOIN COMPANY ON COMPANY_" & CompanyTableString & ".COMPANYID = COMPANY.Companyid"
					Else
						SQLCurrentFrom += ", COMPANY, COMPANY_" & TablePrefix
						SQLCurrentWhere += " AND COMPANY_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
										   " AND COMPANY_CUSTOMERPRODUCT.COMPANYID = COMPANY.Companyid "
					End If
				End If

				' Group link tables use the full prefix without cutting it. GROUP is bracketed in
				' the join because it is a SQL keyword.
				If GroupVisible Then
					If selectAllDescendants Then
						SQLCurrentFrom += "  " & _
								" FULL JOIN GROUP_" & TablePrefix & " ON GROUP_" & TablePrefix & "." & TablePrefix & "ID = " & HostTableFullName & "." & TablePrefix & "ID" & _
								"  FULL JOIN [GROUP] ON [GROUP].GROUPID = GROUP_" & TablePrefix & ".GROUPID"
					Else
						SQLCurrentFrom += ", GROUP, GROUP_" & TablePrefix
						SQLCurrentWhere += " AND GROUP_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
										   " AND GROUP_CUSTOMERPRODUCT.GROUPID = GROUP.GROUPid "
					End If
				End If

				' PRODUCT_SERVICE always gets the opportunity join, through the fixed link table
				' OPPORTUNITY_PRODUCTSERVICE instead of a name built from the prefix.
				If EntityName = "PRODUCT_SERVICE" Then
					OpportunityVisible = True
				End If

				If OpportunityVisible Then
					' Opportunity link names cut the prefix to 15 characters, compared with 19 for
					' contact and company.
					Dim OpportunityTableString As Object = TablePrefix
					If OpportunityTableString.Length > 15 Then OpportunityTableString = OpportunityTableString.Substring(0, 15)
					If selectAllDescendants Then
						If EntityName = "PRODUCT_SERVICE" Then
							SQLCurrentFrom += "  FULL JOIN OPPORTUNITY_PRODUCTSERVICE ON PRODUCT_SERVICE.PRODUCTSERVICEID = " & _
								"OPPORTUNITY_PRODUCTSERVICE.PRODUCTSERVICEID" & _
								"  FULL JOIN OPPORTUNITY ON OPPORTUNITY_PRODUCTSERVICE.OPPORTUNITYID = " & _
								"OPPORTUNITY.OPPORTUNITYID"
						Else
							SQLCurrentFrom += "  " & _
									" FULL JOIN OPPORTUNITY_" & OpportunityTableString & " ON OPPORTUNITY_" & OpportunityTableString & "." & TablePrefix & "ID = " & HostTableFullName & "." & TablePrefix & "ID" & _
									"  FULL JOIN OPPORTUNITY ON OPPORTUNITY.Opportunityid = OPPORTUNITY_" & OpportunityTableString & ".OPPORTUNITYID "
						End If
					Else
						SQLCurrentFrom += ", OPPORTUNITY, OPPORTUNITY_" & TablePrefix
						SQLCurrentWhere += " AND OPPORTUNITY_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
										   " AND OPPORTUNITY_CUSTOMERPRODUCT.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYid "
					End If
				End If
				' The sub-entity is joined where its ID equals the host's ParentEntityID. Both
				' sides are converted to 36-character text, the length of a GUID's text form, so
				' the two columns are compared as text.
				If Not childDetailSubEntityName Is String.Empty Then
					If selectAllDescendants Then
						SQLCurrentFrom += "  FULL JOIN [" & childDetailSubEntityName & "] ON (CONVERT([CHAR](36), " & _
							childDetailSubEntityName & "." & childDetailSubEntityName & "ID) = " & _
							"CONVERT([CHAR](36), " & Me.EntityName.ToUpper & ".ParentEntityID))"
					Else
						SQLCurrentFrom += ", " & childDetailSubEntityName
						SQLCurrentWhere += " AND (CONVERT([CHAR](36), PRODUCTNUMBERS.PRODUCTNUMBERSID) = " & _
										   "CONVERT([CHAR](36), CUSTOMERPRODUCT.ParentEntityID)) "
					End If
				End If
				SQLCurrentWhere = SQLCurrentWhere

				SQLGroupBy = SQLGroupBy
				Try
					tracefile.Write("usrViewGeneric : GetCustomDataSetUnified : SQLCurrentSelect = " & SQLCurrentSelect.ToString)
					tracefile.Write("usrViewGeneric : GetCustomDataSetUnified : SQLCurrentFrom = " & SQLCurrentFrom.ToString)
					tracefile.Write("usrViewGeneric : GetCustomDataSetUnified : SQLCurrentWhere = " & SQLCurrentWhere.ToString)
					tracefile.Write("usrViewGeneric : GetCustomDataSetUnified : SQLCurrentOrder = " & SQLCurrentOrder.ToString)
					Dim CurrentDataSet As DataSet
					' With no start-up connection string, the query goes through the host
					' framework and includes SQLGroupBy. The connection-string call below does not
					' pass SQLGroupBy.
					If StartUpConnectString = String.Empty Then
						CurrentDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLGroupBy, SQLCurrentOrder)
					Else

						CurrentDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
					End If
					tracefile.Write("usrViewGeneric : GetCustomDataSetUnified : SQLSelectDistinct = True")

					' The key column name follows the "TABLE field" pattern of the grid columns;
					' for example, entity CUSTOMERPRODUCT gives "CUSTOMERPRODUCT
					' CUSTOMERPRODUCTID". Only the first row for each host ID is kept, so rows
					' with IDs A, A, B leave two rows.
					Dim idDup As String = Me.EntityName & " " & Me.EntityName & "ID"
					Dim dict As New Dictionary(Of String, String)()
					' Duplicate rows are collected first and removed after the loop, because
					' removing rows from a collection while looping over it with For Each would
					' break the loop.
					Dim keysToDelete As New ArrayList()

					For Each r As DataRow In CurrentDataSet.Tables(0).Rows
						Dim key As String = r(idDup).ToString()
						If dict.ContainsKey(key) Then
							keysToDelete.Add(r)
						Else
							dict.Add(key, key)
						End If
					Next

					For Each key As DataRow In keysToDelete
						CurrentDataSet.Tables(0).Rows.Remove(key)
					Next

					Try
						' Makes the first column the primary key. If that column holds duplicate
						' or null values, the assignment throws, and the exception is ignored, so
						' the table is returned without a key.
						CurrentDataSet.Tables(0).PrimaryKey = New DataColumn() {CurrentDataSet.Tables(0).Columns(0)}
					Catch ex As Exception
						Dim tmp As String = ""
					End Try

					Return CurrentDataSet
				Catch ex As Exception
					' A space in the managed entity's name adds an explanatory message before the
					' normal logging runs.
					If EntityManager.ManagedEntity.Name.Contains(" ") Then MessageBox.Show("Error retrieving records" & vbCr & vbCr & _
											   "REASON: Impact does not support spaces in custom tables names under these filtered conditions. This table was most likely created with another add-on." & vbCr & vbCr & _
											   "RSOLUTION: Duplicate the custom table and remove the spaces in the custom table name", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
					LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
				End Try
			Catch ex As Exception
				LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
			End Try
			Return New DataSet
		End Function

		''' <summary>
		''' Chooses what to do from the exception message. A varchar/datetime error shows a
		''' date-format message. An "Undefined column name" error on host version 16.0, with the
		''' fixer executable present, offers to run that fixer. Any other error opens an error
		''' dialog if LogErrors.txt exists, and is only logged if it does not. If this handling
		''' fails, both the original exception and the new one are logged.
		''' </summary>
		Private Sub LogErrorRefreshData(ByVal ex As Exception, _
														ByVal EntityDataMode As EntityDataMode, _
														ByVal SelectString As String, ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String)
			Try
				' The message must contain both "varchar" and "datetime". Because And does not
				' short-circuit, both Contains calls always run.
				If ex.Message.Contains("varchar") And ex.Message.Contains("datetime") Then
					Dim msg As String = String.Empty
					msg = "Error: the ACT! SQL server did not understand your current date format."
					msg += vbCr + vbCr + "Message: " + vbCr & ex.Message
					LogError.Write(ex, "LogErrorRefreshData")
					MessageBox.Show(msg, ex.Source, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
				ElseIf ex.Message.Contains("Undefined column name") And _
															System.IO.File.Exists(Application.StartupPath + "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe") And _
															FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart = 16 And _
															FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMinorPart = 0 And _
															System.IO.File.Exists(Application.StartupPath + "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe") Then
					Dim msg As String = String.Empty
					msg = "Error: the ACT! SQL server schema is out of date."
					msg += vbCr + vbCr + "Message: " + vbCr & ex.Message
					msg += vbCr + vbCr + "Do you want to run the DB Fixer from Swiftpage?"
					' On Yes, the fixer starts through the shell and this method does not wait for
					' it to finish. If the user then agrees to restart, the restart tool runs when
					' it exists, and the application's exit command is sent.
					If MessageBox.Show(msg, ex.Source, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
						MessageBox.Show("Remember to select your database from the drop down menu on the next screen.", ex.Source, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
						Dim procAppPrinast As Process = Nothing
						Dim startInfoAppPrinast As New ProcessStartInfo()
						startInfoAppPrinast.FileName = Application.StartupPath + "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe"
						startInfoAppPrinast.WindowStyle = ProcessWindowStyle.Normal
						startInfoAppPrinast.UseShellExecute = True
						procAppPrinast = Process.Start(startInfoAppPrinast)
						If MessageBox.Show("Act! needs to be restarted after running the DB Fixer." & vbCr & vbCr & _
																"Restart now?", ex.Source, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
							Dim RestartToolPath As String = Application.StartupPath + "\Plugins\Gallanex.Common.RestartACT.v7.exe"
							If IO.File.Exists(RestartToolPath) Then Process.Start(RestartToolPath)
							HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
						End If
					End If
				Else
					' Whether LogErrors.txt exists in the support folder decides between the
					' interactive dialog and writing the error silently to the log.
					Dim allErrorsLogPath As String = GetPreferencePath() + "\" + GallanexSupportFolder + "\LogErrors.txt"
					If IO.File.Exists(allErrorsLogPath) Then

						Dim CurrentSelect As String = String.Empty
						' The dialog shows the inner exception's message when there is one.
						' Otherwise it shows the query rebuilt from the passed parts in select,
						' from, where, order order.
						If Not ex.InnerException Is Nothing Then
							CurrentSelect = ex.InnerException.Message
						Else
							CurrentSelect = SelectString & " " & FromString & " " & WhereString & " " & OrderString
						End If

						Dim OLEDBErrorDialog As New Gallanex.Common.Data.frmErrorOLEDB(HostFramework, ex, CurrentSelect, HostFramework.CurrentDatabase)

						' OK takes no action, Yes composes a support email through Outlook with
						' the error, the query and version details, and Retry opens the SQL
						' diagnostics dialog.
						Select Case OLEDBErrorDialog.ShowDialog()
							Case Windows.Forms.DialogResult.OK
							Case Windows.Forms.DialogResult.Yes

								Dim fixErrorEmailSubject As String = "Error in ACT! ACTOLEDB2.1"

								Dim fixErrorEmailBody As String = "Dear Support Team; <br/> " _
								   + "I am getting an error when accessing my data via the ACT! OleDB Provider for Reporting 2.0.  The error I am receiving is: <br/><br/> " _
								   + ex.Message + " <br/><br/> " _
								   + "On this select statement: <br/><br/> " _
								   + CurrentSelect + " <br/><br/> " _
								   + "My ACT! version is: <br/> " _
								   + HostApplication.ProductName + " " + HostApplication.ProductVersion + " <br/> " _
								   + "Database Schema: " + HostFramework.ActDatabase.SchemaVersion + " <br/> " _
								   + "Impact: " + System.Diagnostics.FileVersionInfo.GetVersionInfo(Assembly.GetCallingAssembly.Location).FileVersion.ToString + " <br/><br/> " _
								   + "Thanks for your quick response."

								Gallanex.Common.DocEngine.Email.SendEmailviaOutLook( _
									 "Support@act.com", _
									 fixErrorEmailBody, _
									 fixErrorEmailSubject, _
									 False, _
									 False, _
									 False, _
									 Nothing, _
									 True)
							Case Windows.Forms.DialogResult.Retry
								RunSQLDiagnostics()
						End Select
					Else
						LogError.Write(ex, "LogErrorRefreshData")
					End If
				End If
			Catch exLogError As Exception
				LogError.Write(ex, "LogErrorRefreshData:ex")
				LogError.Write(exLogError, "LogErrorRefreshData:exLogError")
			End Try
		End Sub

		''' <summary>
		''' Rebuilds the query from the shared SQLCurrent fields rather than from parameters, so it
		''' reflects the last query GetCustomDataSetUnified assembled. The dialog is modal and owned
		''' by this control.
		''' </summary>
		Private Sub RunSQLDiagnostics()

			Dim CurrentSelect As String = String.Empty
			CurrentSelect = SQLCurrentSelect & " " & SQLCurrentFrom & " " & SQLCurrentWhere & " " & SQLCurrentOrder

			Dim SQLOLEDBDiagDialog As New Gallanex.Common.Views.frmSQLOLEDBDiag( _
			  HostFramework, Nothing, CurrentSelect)

			SQLOLEDBDiagDialog.ShowDialog(Me)

		End Sub
		''' <summary>
		''' Applies CustomTableSortCriteria to the given table through the two-argument overload.
		''' Any exception gives an empty string, so the query is built without sort text.
		''' </summary>
		Private Function GetSortStringFromCriteria(ByVal CurrentHostTableName As ACTTableName) As String

			Try
				Return GetSortStringFromCriteria(CustomTableSortCriteria, CurrentHostTableName)
			Catch ex As Exception
				'not sure just leave
			End Try
			Return String.Empty
		End Function

#End Region

	End Class
End Namespace
