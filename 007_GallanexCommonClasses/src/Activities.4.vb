Imports System.Data
Imports System.Data.OleDb
Imports System.Globalization
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityTemplates
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Notes
Imports Gallanex.Common.CustomFields
Imports Gallanex.Common.Properties
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Narrator
Imports System.Windows.Forms
Imports System.Drawing
Imports Janus.Windows.GridEX
Imports Act.Framework.Security

Partial Public Class Activities

#Region "Properties"

#End Region

#Region "Methods"

#Region "Helpers"

	''' --- PopulateActivityRowSchedule ---------------------------------------
	''' <summary>
	'''  populates a datarow from activity
	''' 
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cRowSchedule"></param>
	''' <param name="cActivity"></param>
	''' <param name="lShowActColorRules"></param>
	''' <param name="mGridex"></param>
	''' <param name="sDataMembers"></param>
	''' <param name="lPullContactFields"></param>
	''' <remarks>
	'''  Populating datarows from activities is used in 
	'''  The Day Sortable Listing Panel
	'''  The Attendees Scheduling
	'''  Scheduling Masters
	'''  This is the main way the master field are pulled into the datagrid
	'''  This populates two daraows 
	'''  one for the activity itself
	'''  if the use all day banner AND ONLY GOES < 1 day 
	'''  a second row is created for the banner
	'''	 1256 - CustomFields Nulled out if data is "0" but blank = "" NOT NULLS 
	''' </remarks>
	''' --- End of Comments ---------------------------------------------------
	Public Shared Sub PopulateActivityRowSchedule(ByVal HostFramework As ActFramework, _
	ByRef cRowSchedule As DataRow, ByVal cActivity As Activity, _
	ByVal lShowActColorRules As Boolean, ByRef mGridex As GridEX, _
	ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, _
	ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, _
	ByVal sContactsDisplayOrder As String, ByVal RTFBox As RichTextBox, _
	ByVal HourFormat As Integer)
		' A failure filling the activity fields is logged and swallowed, so the contact fields and
		' banner are still attempted on a partly filled row.
		Try
			PopulateDataRowFromActivity(HostFramework, cRowSchedule, cActivity, sDividerCharacter, _
			sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)
		Catch ex As Exception
			LogError.Write(ex, "PopulateActivityRowSchedule:PopulateDataRowFromActivity")
		End Try
		Try
			If lPullContactFields = True Then
				PopulateDataRowFromActivityContacts(HostFramework, cRowSchedule, cActivity, _
				mGridex, sDataMembers)
			End If
		Catch ex As Exception
			' Unlike the activity fill, a failure here is rethrown, so the banner step is never
			' reached.
			Throw New Exception("PopulateDataRowFromActivityContacts", ex)
		End Try
		Try
			''//////////////////////////////////////////////////////////////////////////////////////////////
			'''if usealldaybanner is true and the activity is not timeless, add a "banner copy" to the datarow 
			''// 1293 - Went back to original because of club toggle hide was misaligned. Folks are used to this function 
			Dim lBanner As Boolean = cActivity.UseAllDayBanner And cActivity.IsTimeless = False
			' The banner is added only when the span is under one whole day. For example, 09:00 to
			' 17:00 gives Days = 0 and gets a banner, while a 26-hour activity gives Days = 1 and
			' does not.
			Dim lActLength As TimeSpan = cActivity.OccurEndTime - cActivity.OccurTime
			If lBanner And lActLength.Days < 1 Then
				Dim cRowBanner As DataRow
				' The banner row comes from the same table, so it has the same columns. It joins
				' the table only at Rows.Add, so a failure before that adds no banner.
				cRowBanner = cRowSchedule.Table.NewRow
				PopulateDataRowFromActivity(HostFramework, cRowBanner, cActivity, sDividerCharacter, _
				sContactsDisplayType, sContactsDisplayOrder, RTFBox, HourFormat)
				If lPullContactFields = True Then
					PopulateDataRowFromActivityContacts(HostFramework, cRowBanner, cActivity, mGridex, sDataMembers)
				End If
				' These flags are written after the fill, so they are the banner row's final
				' values whatever the fill wrote to the same columns.
				cRowBanner("ACTIVITY IsTimeless") = True
				cRowBanner("ACTIVITY IsBanner") = True
				cRowSchedule.Table.Rows.Add(cRowBanner)
			End If
		Catch ex As Exception
			' The message names the banner property only; the real cause is in the inner
			' exception.
			Throw New Exception("cActivity.UseAllDayBanner", ex)
		End Try
	End Sub

	''' --- PopulateActivityRowScheduleFromTemplate ---------------------------------------
	''' <summary>
	'''  populates a datarow from an activity template 
	'''  called from activities.schedule
	'''  
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cRowSchedule"></param>
	''' <param name="cActivity"></param>
	''' <param name="lShowActColorRules"></param>
	''' <param name="m_Grid"></param>
	''' <param name="sDataMembers"></param>
	''' <param name="lPullContactFields"></param>
	''' <remarks>
	''' </remarks>
	''' --- End of Comments ---------------------------------------------------
	Public Shared Sub PopulateActivityRowScheduleFromTemplate(ByVal HostFramework As ActFramework, _
		ByRef cRowSchedule As DataRow, ByRef cActivity As ActivityTemplate, _
		ByVal lShowActColorRules As Boolean, ByRef m_Grid As GridEX, _
		ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, _
		ByVal sDividerCharacter As String, ByVal RTFBox As RichTextBox)
		Try
			' Every field write sits between BeginEdit and EndEdit. An exception before EndEdit
			' leaves the row in edit mode when it is rethrown.
			cRowSchedule.BeginEdit()
			''//////////////////////////////////////////////////////////////////////
			''///////////////////////////////////////////////////////////////////////////////////////////////////
			''/// BEGIN ACTIVITY VALUE FIXUPS FOR TEMPLATES///////////////////////////////////////
			Dim sScheduledWith As String = String.Empty
			Dim c As ActivityContact
			For Each c In cActivity.ActivityContacts
				If sScheduledWith = String.Empty Then
					sScheduledWith = c.DisplayName
				Else
					sScheduledWith &= ", " & c.DisplayName
				End If
			Next
			' A divider is appended unless there is exactly one contact. With no contacts the
			' value is the divider alone, and with "Ann" and "Bob" it is "Ann, Bob" followed by
			' the divider.
			If cActivity.ActivityContacts.Count <> 1 Then
				sScheduledWith &= sDividerCharacter
			End If
			''/// 5602 - Templates only populate parent and child fields
			Dim sCustomField As String
			Dim cContact As Contact
			Dim cColumn As Janus.Windows.GridEX.GridEXColumn
			If lPullContactFields = True Then
				sCustomField = String.Empty
				For Each c In cActivity.ActivityContacts
					cContact = GetCurrentContact(HostFramework, c.Key.ToString, False)
					For Each cColumn In m_Grid.RootTable.Columns
						''/// 5184 - CustomSetting need to only pull the selected contact fields into daatarow	
						If sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
							sCustomField = GetDataStringFromField(HostFramework, cContact, cColumn, cRowSchedule)
							''/// if the value is null, bail out and give empty field
							If sCustomField <> String.Empty Then
								Try
									' With several contacts the values pile up in one cell, for
									' example "Ann ; Bob". Empty values are skipped above, so no
									' empty segments appear, and a failed write is ignored.
									If cRowSchedule(cColumn.DataMember) Is DBNull.Value Then
										cRowSchedule(cColumn.DataMember) = sCustomField
									Else
										cRowSchedule(cColumn.DataMember) += " ; " & sCustomField
									End If
								Catch ex As Exception
								End Try
							End If
						End If
					Next
				Next
			End If
			cRowSchedule("ACTIVITY ACCESSORID") = cActivity.AccessorId
			cRowSchedule("ACTIVITY AccessorName") = cActivity.AccessorName
			cRowSchedule("ACTIVITY ActivityId") = cActivity.ActivityId
			cRowSchedule("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
			cRowSchedule("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
			cRowSchedule("ACTIVITY AlarmDue") = cActivity.AlarmDue
			cRowSchedule("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
			cRowSchedule("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
			cRowSchedule("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
			cRowSchedule("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
			cRowSchedule("ACTIVITY ContactCount") = cActivity.ContactCount
			cRowSchedule("ACTIVITY Duration") = cActivity.Duration
			' Divides by 10,000,000 and then by 60; a value of 18,000,000,000 gives 30.
			cRowSchedule("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
			cRowSchedule("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
			cRowSchedule("ACTIVITY EndTime") = cActivity.EndTime
			cRowSchedule("ACTIVITY ExternalId") = cActivity.ExternalId
			cRowSchedule("ACTIVITY HasAttachment") = cActivity.HasAttachment
			cRowSchedule("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
			cRowSchedule("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
			cRowSchedule("ACTIVITY IsEvent") = cActivity.IsEvent
			cRowSchedule("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
			cRowSchedule("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
			cRowSchedule("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
			cRowSchedule("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
			cRowSchedule("ACTIVITY IsPrivate") = cActivity.IsPrivate
			cRowSchedule("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
			cRowSchedule("ACTIVITY IsTimeless") = cActivity.IsTimeless
			' A timeless template is pinned to midnight with a 300-second end. An OccurTime of
			' 14:30 becomes 00:00 to 00:05, and the list display times are blanked. Timed
			' templates leave those two display columns unset.
			If cActivity.IsTimeless Then
				cRowSchedule("ACTIVITY OccurTime") = cActivity.OccurTime.Date
				cRowSchedule("ACTIVITY OccurEndTime") = cActivity.OccurTime.Date.AddSeconds(300)
				cRowSchedule("ACTIVITY ListDisplayOccurTime") = String.Empty
				cRowSchedule("ACTIVITY ListDisplayOccurEndTime") = String.Empty
			Else
				cRowSchedule("ACTIVITY OccurTime") = cActivity.OccurTime
				cRowSchedule("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
			End If
			cRowSchedule("ACTIVITY Location") = cActivity.Location
			cRowSchedule("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
			cRowSchedule("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
			cRowSchedule("ACTIVITY OriginalTime") = cActivity.OriginalTime
			cRowSchedule("ACTIVITY Priority") = cActivity.Priority.ToString
			cRowSchedule("ACTIVITY PriorityId") = cActivity.PriorityId
			cRowSchedule("ACTIVITY PriorityName") = cActivity.PriorityName
			cRowSchedule("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
			cRowSchedule("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
			cRowSchedule("ACTIVITY Regarding") = cActivity.Regarding
			cRowSchedule("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
			cRowSchedule("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
			cRowSchedule("ACTIVITY ScheduledWith") = sScheduledWith

			cRowSchedule("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
			cRowSchedule("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone

			cRowSchedule("ACTIVITY SourceId") = cActivity.SourceId.ToString
			cRowSchedule("ACTIVITY StartTime") = cActivity.StartTime
			Dim Week As Calendar = New GregorianCalendar
			' Week 1 is the week holding January 1, and weeks change on Monday. If January 1 is a
			' Sunday, Monday January 2 is already week 2. The week and month come from OccurTime,
			' while the time strings below use StartTime.
			cRowSchedule("ACTIVITY StartTimeWeek") = Week.GetWeekOfYear(cActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
			cRowSchedule("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
			cRowSchedule("ACTIVITY TimeAndDurationString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString & "  Duration: " & cActivity.Duration
			cRowSchedule("ACTIVITY TimeString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString
			cRowSchedule("ACTIVITY Type") = cActivity.Type.ToString
			cRowSchedule("ACTIVITY TypeId") = cActivity.TypeId
			cRowSchedule("ACTIVITY TypeName") = cActivity.TypeName
			cRowSchedule("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
			' A failed details conversion is ignored, leaving Details and DetailsIcon as they
			' were.
			Try
				cRowSchedule("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)
				If cRowSchedule("ACTIVITY Details") = String.Empty Then
					cRowSchedule("ACTIVITY DetailsIcon") = False
				Else
					cRowSchedule("ACTIVITY DetailsIcon") = True
				End If
			Catch ex As Exception
			End Try
			cRowSchedule.EndEdit()
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' --- PopulateContactRowGridEx ---------------------------------------
	''' <summary>
	''' 
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cContactRow"></param>
	''' <param name="cActivityContact"></param>
	''' <param name="cActivityID"></param>
	''' <param name="m_Grid"></param>
	''' <param name="sDataMembers"></param>
	''' <param name="lPullContactFields"></param>
	''' <remarks>
	''' </remarks>
	''' --- End of Comments ---------------------------------------------------
	Public Shared Sub PopulateContactRowGridEx(ByVal HostFramework As ActFramework, _
	ByRef cContactRow As DataRow, ByRef cActivityContact As ActivityContact, _
	ByVal cActivityID As Guid, ByVal m_Grid As GridEX, ByVal sDataMembers As String, _
	ByVal lPullContactFields As Boolean)
		Try
			cContactRow.BeginEdit()
			Dim cContact As Contact = GetCurrentContact(HostFramework, cActivityContact.Key.ToString, False)
			''//create base fields
			cContactRow("ParentID") = cActivityID
			cContactRow("ACTIVITY ActivityId") = cActivityID
			cContactRow("ACTIVITY ContactID") = cActivityContact.Key
			''/// pull in the contact fields if required
			''//2140 just bail out if the tables not present
			If m_Grid.RootTable.ChildTables.Count <> 0 Then
				''There is not a schedule children if left the room morning by itself 
				Dim cColumn As Janus.Windows.GridEX.GridEXColumn
				' Only the first child table's columns are filled.
				For Each cColumn In m_Grid.RootTable.ChildTables.Item(0).Columns
					' Hidden columns are never pulled, so their cells keep whatever the row
					' already held.
					If cColumn.Visible = True Then
						''/// 4796/7 add filter for hidden fields
						''/// get the field description
						''///make all child fields same visibility as parent
						''/// 3008 supress all errors in contacts
						Dim cField As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
						' A column with no matching contact field descriptor is left untouched.
						If cField IsNot Nothing Then
							''/// safe data bind calls here
							Dim oValue As Object = cField.GetValue(cContact)
							Try
								' An empty value is stored as DBNull. Any failure comparing or
								' storing the value also leaves the column DBNull.
								If oValue = String.Empty Then
									cContactRow(cColumn.DataMember) = DBNull.Value
								Else
									cContactRow(cColumn.DataMember) = oValue
								End If
							Catch ex As Exception
								''System.NullReferenceException: Object reference not set to an instance of an object.
								cContactRow(cColumn.DataMember) = DBNull.Value
							End Try
						End If
					End If
				Next
			End If
			cContactRow.EndEdit()
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' --- PopulateActivityRowGridExSNFA ----------------------------------------- 
	''' <summary>
	''' called on load form 
	''' turn the children contacts and activities and the SEs into GridEX rows  
	''' The mainline Activity Row is added by the caller.
	''' 
	''' 
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cRow"></param>
	''' <param name="cActivity"></param>
	''' <param name="lShowActColorRules"></param>
	''' <param name="m_Grid"></param>
	''' <param name="sDataMembers"></param>
	''' <param name="lPullContactFields"></param>
	''' <param name="EntityManagerProject"></param>
	''' <param name="ProjectSubEntity"></param>
	''' <remarks>
	''' </remarks>
	''' --- End of Comments ---------------------------------------------------
	Public Shared Sub PopulateActivityRowGridExSNFA(ByVal HostFramework As ActFramework, _
	ByRef cRow As DataRow, ByRef cActivity As Activity, ByVal lShowActColorRules As Boolean, _
	ByVal m_Grid As GridEX, ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, _
	ByVal ProjectSubEntity As CustomSubEntityGallanex, ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
	ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
	ByVal RTFBox As RichTextBox _
	, ByVal HourFormat As Integer _
	)

	End Sub
	Public Shared Sub PopulateActivityRowGridEx(ByVal HostFramework As ActFramework, _
	ByRef cRow As DataRow, ByRef cActivity As Activity, _
	ByVal lShowActColorRules As Boolean, ByVal m_Grid As GridEX, _
	ByVal sDataMembers As String, ByVal lPullContactFields As Boolean, _
	ByVal ProjectSubEntity As CustomSubEntityGallanex, ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
	ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
	ByVal RTFBox As RichTextBox)
		' Forwards to the fuller overload, passing 0, False and False for its three trailing
		' arguments.
		PopulateActivityRowGridEx(HostFramework, cRow, cActivity, lShowActColorRules, m_Grid, sDataMembers, lPullContactFields, ProjectSubEntity, EntityManagerProject, ActivityEntendedSubEntity, EntityManagerActivityEntended, RTFBox, 0, False, False)
	End Sub

#End Region

#End Region

End Class
