' Builds a SQL query for a custom entity grid, runs it, and returns the resulting DataSet. It
' first decides which parent entities (contact, company, group, opportunity) to join, using the
' entity manager's ParentEntity flags or, without a manager, the visible grid columns. It then
' fills the shared SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLGroupBy and
' SQLCurrentOrder fields from the grid, the filter UI and the lookup list. The query goes through
' getSQLDataSet, and only one row is kept per entity ID. On failure, the same shared fields are
' passed to LogErrorRefreshData and an empty DataSet is returned.
Imports Gallanex.Common.GridEX
Imports Act.Framework
Imports Gallanex.Common.Utilities.Common
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Act.Framework.Implementation
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data.SQL
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports Gallanex.Common.UI.Culture.Resources
Imports Act.Framework.API.Implementation
Imports System.IO

Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

	' Start Up Connection String

	' Build SQL 


	Private Function GetCustomDataSetUnifiedOpp(WhereStringForOneRecord As String) As DataSet
		' Any error raised while composing the SQL pieces is logged here with whatever pieces were
		' already built, and execution falls through to the empty DataSet at the end.
		Try

			' These four flags decide which parent link tables are joined into the FROM clause
			' further down. Each can be switched on here, by the one-record where string, or by a
			' lookup selection.
			Dim ParentContact As Boolean = False
			Dim ParentCompany As Boolean = False
			Dim ParentGroup As Boolean = False
			Dim ParentOpportunity As Boolean = False

			If Not EntityManager Is Nothing Then
				' ParentEntity is a bit set, so each flag is tested by masking. For example, a
				' value holding Contacts and Groups sets ParentContact and ParentGroup and leaves
				' the other two False.
				ParentContact = (EntityManager.ManagedEntity.ParentEntity And ParentEntityType.Contacts) = ParentEntityType.Contacts
				ParentCompany = (EntityManager.ManagedEntity.ParentEntity And ParentEntityType.Companies) = ParentEntityType.Companies
				ParentGroup = (EntityManager.ManagedEntity.ParentEntity And ParentEntityType.Groups) = ParentEntityType.Groups
				ParentOpportunity = (EntityManager.ManagedEntity.ParentEntity And ParentEntityType.Opportunities) = ParentEntityType.Opportunities
			Else
				Dim mGridEXColumn As GridEXColumn

				' Without an entity manager, parent tables are inferred from visible bound
				' columns. A DataMember such as "CONTACT Name" yields the prefix "CONTACT" before
				' the first space. The prefix keeps its original case, so "Contact Name" matches
				' no case.
				For Each mGridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
					If mGridEXColumn.Visible And mGridEXColumn.DataMember <> "" Then
						If mGridEXColumn.DataMember.ToUpper.IndexOf(" ") <> -1 Then
							Dim tSplitString As String
							tSplitString = mGridEXColumn.DataMember.Substring(0, mGridEXColumn.DataMember.ToUpper.IndexOf(" "))

							Select Case tSplitString
								Case "CONTACT"
									ParentContact = True
								Case "COMPANY"
									ParentCompany = True
								Case "GROUP"
									ParentGroup = True
								Case "OPPORTUNITY"
									ParentOpportunity = True
							End Select
						End If
					End If
				Next
			End If

			' fs is the bracketed table reference, while fn drops spaces to form link table and ID
			' column names. For example, "Customer Product" gives fs "[Customer Product]" and fn
			' "CustomerProduct".
			Dim fs As String = "[" & EntityName & "]"
			Dim fn As String = EntityName.Replace(" ", "")

			' A one-record filter on the contact-opportunity link column needs the contact tables,
			' so the contact join is forced on even when nothing else requested it.
			If WhereStringForOneRecord.Contains("[CONTACT_Opportunity].[CONTACTID]") Then
				ParentContact = True
			End If

			' The select list is built from the flags as they stand at this point. Flags switched
			' on later by the lookup list only add joins, not selected columns.
			SQLCurrentOrder = Me.GetSortStringFromEntitySortCriteria

			SQLCurrentSelect = Me.GetSelectGroupbyStringfromGridExUnifiedv6(False, ParentContact, ParentCompany, ParentGroup, ParentOpportunity)

			' Array, Report and Metrics modes filter only by the passed one-record string. Other
			' modes use the grid's filter row when grid filtering is enabled, and the filter
			' editor's condition otherwise.
			If Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Array Or Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Report Or Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Metrics Then
				SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
			Else

				Dim AllowfilterPassthrough As Boolean = (Me.usrGridExGeneric.GridEX.FilterMode <> Janus.Windows.GridEX.FilterMode.None)

				If AllowfilterPassthrough Then
					SQLCurrentWhere = Me.SQLWhereStringfromUI(ConvertFilterRowToString(Me.usrGridExGeneric.GridEX))
				Else
					SQLCurrentWhere = Me.SQLWhereStringfromUI(ConvertFilterConditionToString(Me.FilterEditorJanus.FilterCondition, True))

					' In the host's opportunity view, the filter editor condition is replaced by
					' the one-record string.
					If Me.HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
						SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
					End If
				End If

			End If

			Dim tFilterByContact As Boolean = True
			Dim ParentEntity As String = String.Empty

			SQLCurrentFrom = "FROM " & fs & " "

			' Lookup indexes 1 to 4 pick contact, group, company or opportunity. A non-empty
			' lookup condition is ANDed onto the where string, or becomes it when that string is
			' empty, and switches on the matching join. Any other index adds nothing.
			Select Case Me.lstLookups.SelectedIndex
				Case 1
					Dim tContactWhereString As String
					tContactWhereString = ConvertContactLookupToString()

					If tContactWhereString <> String.Empty Then
						SQLCurrentWhere = IIf(SQLCurrentWhere = String.Empty, "", SQLCurrentWhere & " AND ") + tContactWhereString
						ParentContact = True
					End If

				Case 2
					Dim tGroupWhereString As String
					tGroupWhereString = ConvertGroupLookupToString()

					If tGroupWhereString <> String.Empty Then
						SQLCurrentWhere = IIf(SQLCurrentWhere = String.Empty, "", SQLCurrentWhere & " AND ") + tGroupWhereString
						ParentGroup = True
					End If

				Case 3
					Dim tCompanyWhereString As String
					tCompanyWhereString = ConvertCompanyLookupToString()

					If tCompanyWhereString <> String.Empty Then
						SQLCurrentWhere = IIf(SQLCurrentWhere = String.Empty, "", SQLCurrentWhere & " AND ") + tCompanyWhereString
						ParentCompany = True
					End If

				Case 4
					Dim tOpportunityWhereString As String
					tOpportunityWhereString = ConvertOpportunityLookupToString()

					If tOpportunityWhereString <> String.Empty Then
						SQLCurrentWhere = IIf(SQLCurrentWhere = String.Empty, "", SQLCurrentWhere & " AND ") + tOpportunityWhereString
						ParentOpportunity = True
					End If
			End Select

			Dim FilterTableName As String
			Dim FilterLinkTableName As String
			FilterTableName = fn
			FilterLinkTableName = fn

			' Contact and company link table names use at most the first 19 characters of fn,
			' while the ID column names keep the full fn. For example, a 22-character fn is cut to
			' 19 in "CONTACT_..." but not in "...ID".
			If FilterTableName.ToString.Length > 19 Then
				FilterTableName = fn.Substring(0, 19)
			End If

			If FilterLinkTableName.ToString.Length > 19 Then
				FilterLinkTableName = FilterLinkTableName.Substring(0, 19)
			End If

			' The contact join is skipped when the host table is itself the contact table. FULL
			' JOIN keeps entity rows without a contact link and contacts without an entity row.
			If ParentContact And Me.HostTableName <> ACTTableName.ContactTable Then
				If tFilterByContact Then
					SQLCurrentFrom = SQLCurrentFrom & "   FULL JOIN CONTACT_" & FilterTableName & " ON " & fs & "." & fn & "ID = CONTACT_" & FilterTableName & "." & fn & "ID " & _
												"   FULL JOIN CONTACT ON CONTACT_" & FilterTableName & ".CONTACTID = CONTACT.Contactid"
				Else
					SQLCurrentFrom = SQLCurrentFrom & ", CONTACT, CONTACT_" & FilterTableName
					SQLCurrentWhere = SQLCurrentWhere & " AND CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CONTACT_CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
										   " AND CONTACT_CUSTOMERPRODUCT.CONTACTID = CONTACT.Contactid "
				End If
			End If


			If ParentCompany Then
				If tFilterByContact Then
					SQLCurrentFrom = SQLCurrentFrom & "   FULL JOIN COMPANY_" & FilterLinkTableName & " ON " & fs & "." & fn & "ID = COMPANY_" & FilterLinkTableName & "." & fn & "ID " & _
												"   FULL JOIN COMPANY ON COMPANY_" & FilterLinkTableName & ".COMPANYID = COMPANY.COMPANYID"
				Else
					SQLCurrentFrom = SQLCurrentFrom & ", COMPANY, COMPANY_" & FilterLinkTableName
					SQLCurrentWhere = SQLCurrentWhere & " AND COMPANY_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
										   " AND COMPANY_CUSTOMERPRODUCT.COMPANYID = COMPANY.Companyid "
				End If
			End If

			' Unlike the contact and company joins, the group link table uses the full fn. [GROUP]
			' is bracketed because GROUP is a SQL keyword.
			If ParentGroup Then
				If tFilterByContact Then
					SQLCurrentFrom = SQLCurrentFrom & "   FULL JOIN GROUP_" & fn & " ON GROUP_" & fn & "." & fn & "ID = " & fs & "." & fn & "ID " & _
												"  FULL JOIN [GROUP] ON [GROUP].GROUPID = GROUP_" & fn & ".GROUPID"
				Else
					SQLCurrentFrom = SQLCurrentFrom & ", GROUP, GROUP_" & fn
					SQLCurrentWhere = SQLCurrentWhere & " AND GROUP_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
										   " AND GROUP_CUSTOMERPRODUCT.GROUPID = GROUP.GROUPid "
				End If
			End If

			If ParentOpportunity Then
				' The opportunity join is skipped when the host is the opportunity table, and its
				' link table name is cut to 15 characters. PRODUCT_SERVICE uses a fixed link
				' table, and a contact host additionally left-joins CONTACT_OPPORTUNITY so that
				' opportunities can be tied back to contacts.
				If Me.HostTableName <> ACTTableName.OpportunityTable Then
					Dim tFilterOpportunityLinkTable As String = fn
					If tFilterOpportunityLinkTable.Length > 15 Then
						tFilterOpportunityLinkTable = tFilterOpportunityLinkTable.Substring(0, 15)
					End If
					If tFilterByContact Then
						If EntityName = "PRODUCT_SERVICE" Then
							SQLCurrentFrom = SQLCurrentFrom & "  FULL JOIN OPPORTUNITY_PRODUCTSERVICE ON PRODUCT_SERVICE.PRODUCTSERVICEID = OPPORTUNITY_PRODUCTSERVICE.PRODUCTSERVICEID  " & _
							" FULL JOIN OPPORTUNITY ON OPPORTUNITY_PRODUCTSERVICE.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID"
						Else
							If Me.HostTableName = ACTTableName.ContactTable Then
								SQLCurrentFrom = SQLCurrentFrom & "   FULL JOIN OPPORTUNITY_" & tFilterOpportunityLinkTable & " ON OPPORTUNITY_" & tFilterOpportunityLinkTable & "." & fn & "ID = " & fs & "." & fn & "ID " & _
								"   FULL JOIN OPPORTUNITY ON OPPORTUNITY.Opportunityid = OPPORTUNITY_" & tFilterOpportunityLinkTable & ".OPPORTUNITYID " & _
								"   LEFT JOIN CONTACT_OPPORTUNITY ON OPPORTUNITY.OPPORTUNITYID = CONTACT_OPPORTUNITY.OPPORTUNITYID "
							Else
								SQLCurrentFrom = SQLCurrentFrom & "   FULL JOIN OPPORTUNITY_" & tFilterOpportunityLinkTable & " ON OPPORTUNITY_" & tFilterOpportunityLinkTable & "." & fn & "ID = " & fs & "." & fn & "ID " & _
											  "  FULL JOIN OPPORTUNITY ON OPPORTUNITY.Opportunityid = OPPORTUNITY_" & tFilterOpportunityLinkTable & ".OPPORTUNITYID "
							End If

						End If
					Else
						SQLCurrentFrom = SQLCurrentFrom & ", OPPORTUNITY, OPPORTUNITY_" & fn
						SQLCurrentWhere = SQLCurrentWhere & " AND OPPORTUNITY_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " & _
											   " AND OPPORTUNITY_CUSTOMERPRODUCT.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYid "
					End If

				End If
			End If

			If Not ParentEntity Is String.Empty Then
				If tFilterByContact Then
					SQLCurrentFrom = SQLCurrentFrom & "  FULL JOIN [" & ParentEntity & "] ON (CONVERT([CHAR](36), " & ParentEntity & "." & ParentEntity & "ID) = CONVERT([CHAR](36), " & EntityName.ToUpper & ".ParentEntityID))"
				Else
					SQLCurrentFrom = SQLCurrentFrom & ", " & ParentEntity
					SQLCurrentWhere = SQLCurrentWhere & " AND (CONVERT([CHAR](36), PRODUCTNUMBERS.PRODUCTNUMBERSID) = CONVERT([CHAR](36), CUSTOMERPRODUCT.ParentEntityID)) "

				End If
			End If

			SQLCurrentWhere = SQLCurrentWhere

			' The group-by comes from the same grid builder as the select list but with True.
			' Keeping it and the other pieces in shared fields lets the error logging report the
			' exact SQL.
			SQLGroupBy = Me.GetSelectGroupbyStringfromGridExUnified(True)

			Try
				Dim tDs As DataSet

				' With no start-up connection string, the query runs through the host framework
				' and includes the group-by. The connection-string overload is not given
				' SQLGroupBy.
				If Me.StartUpConnectString = String.Empty Then
					tDs = getSQLDataSet(Me.HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLGroupBy, SQLCurrentOrder)
				Else
					tDs = getSQLDataSet(Me.StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
				End If

				' The ID column is named "<EntityName> <EntityName>ID", e.g. "CUSTOMERPRODUCT
				' CUSTOMERPRODUCTID". The joins can repeat an entity row once per linked parent,
				' so only the first row for each ID value is kept.
				Dim tParentEntityIDString As String = EntityName + " " + EntityName + "ID"
				Dim tDictionary As New Dictionary(Of String, String)
				Dim tToRemove As New ArrayList

				For Each dr As DataRow In tDs.Tables(0).Rows
					Dim tParentEntityIDValue As String = dr(tParentEntityIDString).ToString
					If tDictionary.ContainsKey(tParentEntityIDValue) Then
						tToRemove.Add(dr)
					Else
						tDictionary.Add(tParentEntityIDValue, tParentEntityIDValue)
					End If
				Next

				' Duplicates are removed after the scan because removing rows while enumerating
				' the same Rows collection would throw.
				For Each dr As DataRow In tToRemove
					tDs.Tables(0).Rows.Remove(dr)
				Next

				Try
					' The first column becomes the primary key. If it holds repeated or null
					' values the assignment throws, the error is ignored, and the table is
					' returned without a key.
					tDs.Tables(0).PrimaryKey = New DataColumn() {tDs.Tables(0).Columns(0)}


				Catch ex As Exception
					Dim strError As String = ""
				End Try

				Return tDs
			Catch ex As Exception
				' These dialogs appear only when an entity manager exists. The space-in-name
				' message depends only on the entity name, not on the error text.
				If Not EntityManager Is Nothing Then
					If EntityManager.ManagedEntity.Name.Contains(" ") Then
						MessageBox.Show("Error retrieving records" & ControlChars.Cr & ControlChars.Cr & "REASON: Impact does not support spaces in custom tables names under these filtered conditions. This table was most likely created with another add-on." & ControlChars.Cr & ControlChars.Cr & "RSOLUTION: Duplicate the custom table and remove the spaces in the custom table name", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
					End If

					If ex.Message.Contains("DB_SEC_E_PERMISSIONDENIED") Then
						MessageBox.Show("The Act! OLEDB reader returned a PERMISSIONDENIED error." + ControlChars.Cr + ControlChars.Cr + _
						"REASON: The Act! OLEDB reader timeout out due to inactivity." + ControlChars.Cr + ControlChars.Cr + _
						"RSOLUTION: Act! needs to be restarted.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

						' The one-second pause separates the error dialog from the restart
						' question. Choosing Yes launches the restart helper when its file exists,
						' then sends the Act exit command either way.
						Threading.Thread.Sleep(1000)
						If MessageBox.Show(UIStrings.Restart_now, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
							Dim tPath As String = Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v12.exe"
							If File.Exists(tPath) Then
								System.Diagnostics.Process.Start(tPath)
							End If
							HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
						End If
					End If
				End If

				' Query errors are logged after any dialogs, and control then reaches the empty
				' DataSet below.
				LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
			End Try

		Catch ex As Exception
			LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
		End Try

		' On every failure path the caller gets a DataSet with no tables, so callers must not
		' assume Tables(0) exists.
		Return New DataSet()
	End Function


End Class
