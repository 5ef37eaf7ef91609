' Restores saved activity rows onto a contact in the host framework. Each row of the DataTable
' becomes a new activity of the type named in its ACTIVITY_TYPE column, with the contact attached.
' Selected columns are copied onto the activity through a Select Case on the column name, and the
' activity is saved with Update. Errors while setting a single property are swallowed, while any
' other error stops the remaining rows and is logged.
Option Explicit On
Option Strict Off

Imports System.Drawing

Imports Act.Framework
Imports Act.Framework.EntityDelegates
Imports Act.Framework.Activities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Linkages
Imports Act.Framework.Contacts
Imports Act.Framework.Accounts
Imports Act.Framework.CalendarDelegates
Imports Act.Shared
Imports Act.Shared.Collections

Imports Janus.Data

Imports Gallanex.Common.Utilities


Partial Public Class Contacts

#Region "Activities"
	''' <summary>
	''' Builds and saves one activity per row of tbl, each linked to cContact. The rows are handled
	''' in table order.
	''' </summary>
	Public Shared Sub RestoreActivity(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal tbl As DataTable, ByVal cContact As Contact)
		Try
			Dim cLastActivity As Activity = Nothing
			Dim aXrefTemplate As ActivityTemplate = Nothing
			Dim gActivityAccessorId As System.Guid
			Dim sAcknowledged As String
			Dim sEventNote As String
			' An empty table returns at once, so nothing is created and nothing is logged.
			If tbl.Rows.Count = 0 Then
				Return
			Else
				' Only one step The Activity XREF Accessor is set to replace this. it should also be deleted. 
				' ACCESSOR_ACTIVITYID = new guid "00000000-0000-0000-0000-000000000000"
				' THE ACCESSORID = user id. 
				For Each r As DataRow In tbl.Rows
					gActivityAccessorId = tbl.Rows.Item(0)(tbl.Columns.Item("ACTIVITYID"))
					' cLastActivity is cleared at the start of every row, so the Is Nothing test
					' below always takes the create branch.
					cLastActivity = Nothing
					' A new activity template is built for every row.
					If cLastActivity Is Nothing Then ' The activity is not there.
						' The base activity is created here.
						aXrefTemplate = HostFramework.Activities.CreateActivity(HostFramework.Activities.GetActivityType(r("ACTIVITY_TYPE")))
						' The contact's single-item contact list becomes the activity's contact
						' collection.
						aXrefTemplate.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(cContact))

						' THE CURRENT Activity is created in the above statement. 
						For Each c As DataColumn In tbl.Columns
#Region "SetValues..."
							' *******************************************************************************************
							Dim aXref As String = ""
							' Each property setter has its own Try, so a bad or null value leaves
							' that property at its template default and the loop moves on to the
							' next column. Column names not matched by any Case fall past End
							' Select and are ignored.
							Select Case c.ColumnName

							Case "ACTIVITYID", "CONTACTID", "ACCESSOR_ACTIVITYID", "ACCESSORID"
								Continue For

							Case "ACKNOWLEDGED"
								Continue For

							Case "ACTIVITY_TYPE", "ACTIVITYID1", "ACTIVITYPRIORITYID", "ACTIVITYSERIESAPPLIEDID", "ACTIVITYTYPEID"
								' By default this is set by the Activity Manager. 
								Continue For
							Case "ALARMCLEARED_DATES"
								Continue For
							Case "ALARMED", "ALL_DAY_BANNER"
								Continue For

							Case "BANNER_COLOR"
								Try
									' A zero colour counts as unset and keeps the default. A
									' DBNull value makes the comparison throw, which is swallowed.
									If (r("BANNER_COLOR") <> 0) Then
										aXrefTemplate.BannerColor = r("BANNER_COLOR")
									End If
								Catch ex As Exception

								End Try
								Continue For
							Case "BASE_RECORD"
								Continue For
							Case "CLEARED"
								Continue For
							Case "CLEARED_DATES"
								Continue For
							Case "CREATE_DATE"
								Continue For
							Case "DELETED"
								Continue For
							Case "DELETED_DATES"
								Continue For

							Case "DETAILS"
								Try
									aXrefTemplate.Details = r("DETAILS").ToString
								Catch ex As Exception

								End Try
								Continue For
							Case "DURATION"
								Continue For
							Case "EDIT_DATE"
								Continue For
							Case "END_DATE_TIME"
								Continue For
							Case "EVENT"
								Continue For
							Case "EXTERNAL_ID"
								Continue For
							Case "INVITATION_SENT"
								Continue For
							Case "IS_ACKNOWLEDGED"
								sAcknowledged = "" : Continue For

							Case "IS_ALARMED"
								Try
									aXrefTemplate.IsAlarmed = r("IS_ALARMED")
								Catch ex As Exception

								End Try
								Continue For

							Case "IS_ALL_DAY_BANNER"
								Try
									aXrefTemplate.UseAllDayBanner = r("IS_ALL_DAY_BANNER")
								Catch ex As Exception

								End Try
								Continue For
							Case "IS_BASE_RECORD"
								Continue For
							Case "IS_CLEARED"
								Try
									aXrefTemplate.IsCleared = r("IS_CLEARED")
								Catch ex As Exception

								End Try
								Continue For

							Case "IS_DELETED"
								Continue For
							Case "IS_EVENT"
								Try
									aXrefTemplate.IsEvent = r("IS_EVENT")
								Catch ex As Exception

								End Try
								Continue For
							Case "IS_INVITATION_SENT"
								Continue For

							Case "IS_PRIVATE"
								Try
									aXrefTemplate.IsPrivate = r("IS_PRIVATE")
								Catch ex As Exception

								End Try
								Continue For

							Case "IS_RECURENDLESS"
								Continue For
							Case "IS_TIMELESS"
								Try
									aXrefTemplate.IsTimeless = r("IS_TIMELESS")
								Catch ex As Exception

								End Try
								Continue For

							Case "LAST_EDITED_BY"
								Continue For
							Case "LEAD_MINUTES"
								Try
									aXrefTemplate.LeadMinutes = r("LEAD_MINUTES")
								Catch ex As Exception

								End Try
								Continue For
							Case "LOCATION"
								Try
									aXrefTemplate.Location = r("LOCATION")
								Catch ex As Exception

								End Try
								Continue For

							Case "ORGANIZER"
								Try
									' Set the Organizer
									Dim AD As CalendarDelegateGrantor = Nothing
									' The organizer is matched by exact full name against the
									' users' contact records, and the first match wins.
									For Each contactItem As Contact In Users.GetUsersAsContactList(HostFramework)
										If (contactItem.FullName = r.Item("ORGANIZER").ToString) Then
											AD = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(contactItem.ID)
											Exit For
										End If
									Next
									If (AD Is Nothing) Then
										' When no user name matches, or the matched user has no
										' grantor, the current user's own record is used as
										' organizer.
										AD = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
									End If
									' The assignment is skipped when the template already holds
									' that same grantor object.
									If Not (aXrefTemplate.Organizer Is AD) Then aXrefTemplate.Organizer = AD
								Catch ex As Exception
								End Try
								Continue For

							Case "PRIORITY"
								Try
									' Look up the priority by name in the list of priorities.
									Dim Pris = HostFramework.Activities.GetActivityPriorities(True)
									For Each pri As Object In Pris
										' *****************************************************************
										If (pri.name.ToString.ToUpper = r.Item("PRIORITY").ToString.ToUpper) Then
											aXrefTemplate.Priority = pri
											Exit For ' We got what we need. 
										End If
										' ****************************************************
									Next
								Catch ex As Exception
								End Try
								Continue For

							Case "PRIVATE"
								Try
									' Any value other than "NO" in any case marks the activity
									' private, so "Yes", "" or "maybe" all give True. IS_PRIVATE
									' also sets IsPrivate, and whichever of the two columns comes
									' later in the table decides the result.
									aXrefTemplate.IsPrivate = IIf(r("PRIVATE").ToString.ToUpper = "NO", False, True)
								Catch ex As Exception
								End Try
								Continue For


							Case "RECORD_CREATOR"
								Continue For

							Case "RECURENDLESS"
								Continue For
							Case "RECURRING_END_DATE"
								Continue For
							Case "REGARDING"
								' Prior to 11. Just use the subject. . 
								Try
									aXrefTemplate.Regarding = r("REGARDING")
								Catch ex As Exception

								End Try
								Continue For
								' **********************************************
							Case "START_DATE_TIME"
								Try
									aXrefTemplate.StartTime = r("START_DATE_TIME")
									' The end time is the occurrence time plus DURATION read as
									' ticks. For example, 36,000,000,000 ticks adds one hour. If
									' DURATION is null, StartTime is already set and the exception
									' is swallowed, leaving the default end time.
									aXrefTemplate.OccurEndTime = aXrefTemplate.OccurTime.AddTicks(r("DURATION"))
								Catch ex As Exception

								End Try
								Continue For

							Case "STATUSEXCEPTION_DATES"
								Continue For
							Case "TIMELESS"
								Continue For
							Case "TZ_BIAS"
								Continue For
							Case "TZ_DAYLIGHT_BIAS"
								Continue For
							Case "TZ_STANDARD_BIAS"
								Continue For
							Case "WF_CONTEXTID"
								Continue For
							Case "WF_INSTANCEID"
								Continue For
							End Select
							' *******************************************************************************************
#End Region
						Next
						sEventNote = ""
					Else ' We are modifying the pulled activity. 
					End If
					' Update saves the new activity before the next row starts a fresh template.
					aXrefTemplate.Update()
					' The last created activity is fetched here, but cLastActivity is reset at the
					' top of the next row.
					cLastActivity = Activities.GetLastActivityCreated(HostFramework)

				Next
			End If
		Catch ex As Exception
			' Any error outside the per-column blocks is logged under the method's tag and is not
			' rethrown to the caller.
			LogError.Write(ex, "Contact.RestoreActivity")
		End Try
	End Sub

#End Region

End Class
