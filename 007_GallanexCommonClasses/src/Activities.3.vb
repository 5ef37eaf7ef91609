' Turns a framework activity into flat text and a filled DataRow for list or report display. Three
' helpers join one value per attached contact (company, email, business phone) into
' comma-separated strings. GetMultipleContactNames builds a sorted, filtered " ; "-separated name
' list according to a display-type setting. PopulateDataRowFromActivity calls it first, then
' copies activity properties into columns named "ACTIVITY <Property>" in labelled Try groups, so a
' failure names the range of columns it hit. Text fields are skipped when the activity is private
' and the logged user is not its organizer.
Imports Act.Framework
Imports Act.Framework.Activities

Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities
Imports Act.Framework.ActivityResources
Imports Gallanex.Common.Utilities

Imports System.ComponentModel
Imports System.Globalization

Partial Public Class Activities


	''' <summary>
	''' Get Multiple Company Names - helper
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cActivity"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Shared Function GetMultipleCompanyNames(ByVal HostFramework As ActFramework, ByVal cActivity As Act.Framework.Activities.Activity) As String
		' Joins each contact's CompanyName with commas in enumeration order, for example
		' "Alpha,Beta"; no contacts gives an empty string. Empty values met before the first
		' non-empty one add no comma, because the accumulator still compares equal to
		' String.Empty.
		Try
			' Declared As Object, so the comparison and the & joins below are resolved late at run
			' time.
			Dim sCompanyName As Object

			sCompanyName = String.Empty
			For Each contact As ActivityContact In cActivity.ActivityContacts
				If (sCompanyName = String.Empty) Then
					sCompanyName = contact.CompanyName
				Else
					sCompanyName = sCompanyName & "," & contact.CompanyName
				End If
			Next
			GetMultipleCompanyNames = sCompanyName
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Get Multiple Contact Email - helper
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cActivity"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Shared Function GetMultipleContactEmail(ByVal HostFramework As ActFramework, ByVal cActivity As Act.Framework.Activities.Activity) As String
		' Same joining rule as GetMultipleCompanyNames, but over each contact's EmailAddress.
		Try
			Dim sCompanyName As Object

			sCompanyName = String.Empty
			For Each contact As ActivityContact In cActivity.ActivityContacts
				If (sCompanyName = String.Empty) Then
					sCompanyName = contact.EmailAddress
				Else
					sCompanyName = sCompanyName & "," & contact.EmailAddress
				End If
			Next
			GetMultipleContactEmail = sCompanyName
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Get Multiple Contact Phone - helper
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cActivity"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Shared Function GetMultipleContactPhone(ByVal HostFramework As ActFramework, ByVal cActivity As Act.Framework.Activities.Activity) As String
		Try
			Dim sCompanyName As Object
			Dim cFieldDescriptor As ContactFieldDescriptor = Nothing
			Dim contacts As ContactList = Nothing

			sCompanyName = String.Empty
			' Loads full Contact objects for the activity's contacts so that a field descriptor
			' can read a field that ActivityContact does not expose.
			contacts = GetCurrentContacts(HostFramework, cActivity.ActivityContacts, False)
			For Each contact As Act.Framework.Contacts.Contact In contacts
				' Looked up again on every pass; when no descriptor is found for the business
				' phone field, that contact adds nothing to the result.
				cFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)

				If (Not cFieldDescriptor Is Nothing) Then
					If (sCompanyName = String.Empty) Then
						sCompanyName = cFieldDescriptor.GetValue(contact)
					Else
						sCompanyName = sCompanyName & "," & cFieldDescriptor.GetValue(contact)
					End If
				End If
			Next
			GetMultipleContactPhone = sCompanyName
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Get Multiple Contact Names - helper
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cActivity"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Shared Function GetMultipleContactNames(ByVal HostFramework As ActFramework,
			 ByVal cActivity As Activity,
			 ByVal sDividerCharacter As String,
			 ByVal sContactsDisplayType As String,
			 ByVal sContactsDisplayOrder As String) As String
		Try

			' With exactly one contact the stored ScheduledWith text is returned as is, with no
			' sorting and no divider. Zero or several contacts take the list-building path below.
			If (cActivity.ActivityContacts.Count <> 1) Then 'This is a masterList and getContacts called

				Dim sContactNames As String = String.Empty
				'Getactivitycontacts
				Dim ContactIds(cActivity.ActivityContacts.Count - 1) As Guid
				Dim i As Integer = 0
				For Each contact As ActivityContact In cActivity.ActivityContacts
					ContactIds(i) = contact.Key 'ContactKey
					i = i + 1
				Next
				Dim ContactNames As ContactList = Nothing

				' Display-type checks compare upper-cased strings, so the setting's case does not
				' matter but its spacing must match exactly.
				If sContactsDisplayType.ToUpper = "Contacts First Then Users".ToString.ToUpper Or sContactsDisplayType.ToUpper = "Users First Then Contacts".ToString.ToUpper Then
					' The first sort key is the ISUSER field, ascending for "Contacts First Then
					' Users" and descending for "Users First Then Contacts", so the two kinds come
					' out grouped.
					Dim cContactFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
					Dim iDirection As ListSortDirection = ListSortDirection.Ascending
					If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then
						iDirection = ListSortDirection.Ascending
					Else
						iDirection = ListSortDirection.Descending
					End If
					Dim Sort(0) As SortCriteria
					Sort(0) = New SortCriteria(cContactFieldDescriptor, iDirection) 'ListSortDirection.Ascending or Descending
					'Second Sort
					Dim cContactFieldDescriptor1 As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)
					If (cContactFieldDescriptor1 Is Nothing) Then
						cContactFieldDescriptor1 = Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)
					End If
					If (Not cContactFieldDescriptor1 Is Nothing) Then
						Array.Resize(Sort, 2)
						Sort(1) = New SortCriteria(cContactFieldDescriptor1, ListSortDirection.Ascending)
						ContactNames = HostFramework.Contacts.GetContactsByID(Sort, ContactIds)
					Else
						ContactNames = HostFramework.Contacts.GetContactsByID(Sort, ContactIds)
					End If
				Else
					' Every other display type sorts only by the display-order field, or LASTNAME.
					' When neither exists, Nothing is passed and no sort criteria are given.
					Dim cContactFieldDescriptor1 As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)
					If (cContactFieldDescriptor1 Is Nothing) Then
						cContactFieldDescriptor1 = Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)
					End If
					If (Not cContactFieldDescriptor1 Is Nothing) Then
						Dim Sort(0) As SortCriteria
						Sort(0) = New SortCriteria(cContactFieldDescriptor1, ListSortDirection.Ascending)
						ContactNames = HostFramework.Contacts.GetContactsByID(Sort, ContactIds)
					Else
						ContactNames = HostFramework.Contacts.GetContactsByID(Nothing, ContactIds)
					End If
				End If

				'Get sorted list of fullname
				For Each contact As Act.Framework.Contacts.Contact In ContactNames
					Dim sContactName As String = String.Empty
					'Check for contact type
					If sContactsDisplayType.ToString.ToUpper = "Contacts and Users ( ACT! default)".ToString.ToUpper Or sContactsDisplayType = String.Empty Then
						sContactName = contact.FullName

					Else
						Select Case sContactsDisplayType.ToString.ToUpper
							Case "Contacts First Then Users".ToString.ToUpper
								sContactName = contact.FullName

							' The literal ends with a space, so only a setting with that trailing
							' space selects this filter. Any non-Contact entry then gets an empty
							' name and is left out of the join below.
							Case "Contacts Only ".ToString.ToUpper
								If contact.ContactType = ContactType.Contact Then
									sContactName = contact.FullName
								Else
								End If

							Case "Users First Then Contacts".ToString.ToUpper
								sContactName = contact.FullName
							Case "Users Only ".ToString.ToUpper
								If contact.ContactType = ContactType.User Then
									sContactName = contact.FullName
								Else
								End If
							' An unrecognised display type falls here and lists everyone, the same
							' as the default.
							Case Else
								sContactName = contact.FullName
						End Select
					End If

					'Setup Display
					If sContactNames = String.Empty Then
						sContactNames = sContactName
					Else
						If Not sContactName = String.Empty Then
							sContactNames = sContactNames & " ; " & sContactName
						End If
					End If

				Next
				'add divider if not 'single user'
				If cActivity.ActivityContacts.Count <> 1 Then
					sContactNames = sContactNames & sDividerCharacter
				End If
				Return sContactNames
			Else
				Return cActivity.ScheduledWith
			End If
		Catch ex As Exception
			' The error is only logged; the function then returns Nothing, its default String
			' result.
			LogError.Write(ex, "GetMultipleContactNames")
		End Try

	End Function

	''' <summary>
	''' Populate a row from this activity
	''' </summary>
	''' <param name="cDataRow"></param>
	''' <param name="cActivity"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Shared Function PopulateDataRowFromActivity(ByVal HostFramework As ActFramework,
		   ByRef cDataRow As DataRow, ByVal cActivity As Activity,
		   ByVal sDividerCharacter As String,
		   ByVal sContactsDisplayType As String,
		   ByVal sContactsDisplayOrder As String,
		   ByVal RTFBox As System.Windows.Forms.RichTextBox,
		   ByVal HourFormat As Integer) As Boolean

		' This is not the proper way to handle an alternate solution
		Const lDisplayOccurtimeFlag As Boolean = True

		' Fills the row in labelled groups; each group rethrows with a message naming its first
		' and last column, and the outer handler wraps everything again.
		Try
			Dim lDisplayPrivateFields As Boolean 'Flag used to turn off display of values for No Rights (PRIVATE)

			' EndEdit is reached only when every group succeeds; an exception leaves the row in
			' edit mode for the caller.
			cDataRow.BeginEdit()

			'Write the activity Object
			If Not cDataRow.Table.Columns("ACTActivity") Is Nothing Then
				cDataRow("ACTActivity") = cActivity
			End If

			'Activity Contact names
			cDataRow("ACTIVITY ScheduledWith") = GetMultipleContactNames(HostFramework, cActivity, sDividerCharacter, sContactsDisplayType, sContactsDisplayOrder)

			Try
				cDataRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
				cDataRow("ACTIVITY ACCESSORID") = cActivity.AccessorId
				cDataRow("ACTIVITY AccessorName") = cActivity.AccessorName
				cDataRow("ACTIVITY AccessorActivityId") = cActivity.AccessorActivityId
				cDataRow("ACTIVITY ActivityId") = cActivity.ActivityId
				cDataRow("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
				cDataRow("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
				cDataRow("ACTIVITY AlarmDue") = cActivity.AlarmDue
				' Stored as an ARGB integer; IsBanner is always written as False here.
				cDataRow("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
				cDataRow("ACTIVITY IsBanner") = False
				cDataRow("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
				cDataRow("ACTIVITY CreateDate") = cActivity.CreateDate
			Catch ex As Exception
				Throw New Exception("ACTIVITY AccessorActivityId-CreateDate", ex)
			End Try

			Try
				cDataRow("ACTIVITY ContactCount") = cActivity.ContactCount
				cDataRow("ACTIVITY Duration") = cActivity.Duration
				' Converts ticks to minutes: 90 minutes is 54,000,000,000 ticks, divided by
				' 10,000,000 gives 5,400 seconds, then by 60 gives 90.
				cDataRow("ACTIVITY DurationValue") = cActivity.DurationValue / TimeSpan.TicksPerSecond / 60
				cDataRow("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
				cDataRow("ACTIVITY EditDate") = cActivity.EditDate
				cDataRow("ACTIVITY EventName") = cActivity.EventName
				cDataRow("ACTIVITY ExternalId") = cActivity.ExternalId
				cDataRow("ACTIVITY HasAttachment") = cActivity.HasAttachment
				cDataRow("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
				cDataRow("ACTIVITY IsAlarmCleared") = cActivity.IsAlarmCleared
				cDataRow("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
				cDataRow("ACTIVITY IsCleared") = cActivity.IsCleared
				cDataRow("ACTIVITY IsEvent") = cActivity.IsEvent
				cDataRow("ACTIVITY IsFirstOccurrence") = cActivity.IsFirstOccurrence
				cDataRow("ACTIVITY IsInvitationAcknowledged") = cActivity.IsInvitationAcknowledged
				cDataRow("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
				cDataRow("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
				cDataRow("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
				cDataRow("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
				cDataRow("ACTIVITY IsPrivate") = cActivity.IsPrivate
				cDataRow("ACTIVITY IsRecurEndless") = cActivity.IsRecurEndless
				cDataRow("ACTIVITY IsRecurringEvent") = cActivity.IsRecurringEvent

				cDataRow("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
			Catch ex As Exception
				Throw New Exception("ACTIVITY ContactCount-LeadMinutes", ex)
			End Try

			' Timeless activities get an end time of start plus duration minus one hour, and empty
			' list-display times. StartTime and EndTime columns are written only in this branch.
			Try
				cDataRow("ACTIVITY IsTimeless") = cActivity.IsTimeless
				'Remove time for Timeless Events
				If cActivity.IsTimeless Then

					cDataRow("ACTIVITY OccurTime") = cActivity.OccurTime
					If True = True Then
						' Example: a timeless activity starting at midnight with a one-day
						' duration ends at 23:00 the same day, keeping the end inside the start
						' date.
						cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)
					Else
						cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
					End If

					cDataRow("ACTIVITY ListDisplayOccurTime") = String.Empty
					cDataRow("ACTIVITY ListDisplayOccurEndTime") = String.Empty

					cDataRow("ACTIVITY StartTime") = cActivity.OccurTime
					cDataRow("ACTIVITY EndTime") = cActivity.OccurEndTime

					If lDisplayOccurtimeFlag = True Then
						' Writes the same value as above again, since the constant flag is always
						' True.
						cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurTime.AddTicks(cActivity.DurationValue).AddHours(-1)
					Else
						cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
					End If

					' Both time strings pass each short time through DateString.GetFormattedTime
					' with HourFormat; the combined string adds the duration in brackets, as in
					' "9:00 - 10:00 [1 hour]".
					cDataRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) &
						" - " &
						DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) &
						" [" & cActivity.Duration & "]"
					cDataRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) &
						" - " &
						DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)

				Else
					' Timed activities keep the framework's own end time and formatted
					' list-display times.
					cDataRow("ACTIVITY OccurTime") = cActivity.OccurTime
					cDataRow("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
					cDataRow("ACTIVITY ListDisplayOccurTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurTime, HourFormat)
					cDataRow("ACTIVITY ListDisplayOccurEndTime") = DateString.GetFormattedTime(cActivity.ListDisplayOccurEndTime, HourFormat)

					cDataRow("ACTIVITY TimeAndDurationString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) &
						" - " &
						DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat) &
						" [" & cActivity.Duration & "]"
					cDataRow("ACTIVITY TimeString") = DateString.GetFormattedTime(cActivity.StartTime.ToShortTimeString, HourFormat) &
						" - " &
						DateString.GetFormattedTime(cActivity.EndTime.ToShortTimeString, HourFormat)

				End If
			Catch ex As Exception
				Throw New Exception("ACTIVITY Timeless-TimeString", ex)
			End Try

			Try
				'Place
				cDataRow("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
				cDataRow("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
				cDataRow("ACTIVITY OriginalTime") = cActivity.OriginalTime

				cDataRow("ACTIVITY Priority") = cActivity.Priority.ToString
				cDataRow("ACTIVITY PriorityId") = cActivity.PriorityId
				cDataRow("ACTIVITY PriorityName") = cActivity.PriorityName
				cDataRow("ACTIVITY PrioritySortId") = cActivity.PrioritySortId

				cDataRow("ACTIVITY RecurDay") = cActivity.RecurDay
				cDataRow("ACTIVITY RecurDayType") = cActivity.RecurDayType.ToString
				cDataRow("ACTIVITY RecurEndDate") = cActivity.RecurEndDate
				cDataRow("ACTIVITY RecurFreq") = cActivity.RecurFreq

				' Overwrites the earlier IsRecurringEvent value with True whenever a recurrence
				' frequency is set, so the column reflects either source.
				If cActivity.RecurFreq <> RecurrenceFrequency.None Then
					cDataRow("ACTIVITY IsRecurringEvent") = True
				End If

				cDataRow("ACTIVITY RecurModifier") = cActivity.RecurModifier.ToString
				cDataRow("ACTIVITY RecurMonth") = cActivity.RecurMonth
				cDataRow("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
				cDataRow("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId

				' Starts with UnAssignedResourceText, so an activity with no resources shows that
				' text. The first resource replaces it and later ones are comma-joined.
				Dim sResourceList As String = UnAssignedResourceText

				For Each resource As ActivityResource In cActivity.GetActivityResourcesFromDB
					If sResourceList = UnAssignedResourceText Then
						sResourceList = resource.Name
					Else
						sResourceList = sResourceList & "," & resource.Name
					End If
				Next
				cDataRow("ACTIVITY Resources") = sResourceList

				cDataRow("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
				cDataRow("ACTIVITY ScheduledFor") = cActivity.ScheduledFor

				cDataRow("ACTIVITY SourceId") = cActivity.SourceId.ToString

				Dim calendarUtils As New GregorianCalendar()
				' FirstDay with Monday makes week 1 the days from 1 January up to the first
				' Monday. If 1 January is a Sunday, Monday 2 January already falls in week 2.
				cDataRow("ACTIVITY StartTimeWeek") = calendarUtils.GetWeekOfYear(cActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)

				'Helper colums
				cDataRow("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

				cDataRow("ACTIVITY Type") = cActivity.Type.ToString
				cDataRow("ACTIVITY TypeId") = cActivity.TypeId
				cDataRow("ACTIVITY TypeImage") = cActivity.TypeImage.ToString

				cDataRow("ACTIVITY TypeName") = cActivity.TypeName
				cDataRow("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
			Catch ex As Exception
				Throw New Exception("ACTIVITY MasterActivityId-UseAllDayBanner", ex)
			End Try

			' Private fields are shown unless the activity is private and the logged user is not
			' its organizer. If those checks throw, the flag stays True.
			lDisplayPrivateFields = True
			Try
				'CanSee
				'2010Update if cactivity.IsPrivate and cactivty.IsLoggedUserorganizer setting to true can result in PRIVATE related code not running
				'it no longer does quick fix test !cActivity.IsloggedUserorganizer
				Try
					If cActivity.IsPrivate Then
						If Not cActivity.IsLoggedUserOrganizer Then
							lDisplayPrivateFields = False
						End If
					End If
				Catch ex As Exception
				End Try

				' Each inner group swallows its own errors, so a failure leaves the rest of that
				' group's columns unset while later groups still run.
				If lDisplayPrivateFields Then
					Try
						' Not possible to determine this information for a private activty if we are not the owner.
						' Aka, making this "field secure", gets rid of the error messages when ACT! tries to
						' access these methods on an activity that is not available.

						cDataRow("ACTIVITY AssociatedWith") = cActivity.AssociatedWith
						cDataRow("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
						cDataRow("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups

					Catch ex As Exception
					End Try
					Try
						cDataRow("ACTIVITY Regarding") = cActivity.Regarding
						cDataRow("ACTIVITY Location") = cActivity.Location
						cDataRow("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
						cDataRow("ACTIVITY ScheduledWithEmail") = cActivity.ScheduledWithEmail
						cDataRow("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
						cDataRow("ACTIVITY ScheduledWithPhoneExt") = cActivity.ScheduledWithPhoneExt
					Catch ex As Exception
					End Try
					Try
						'Directly convertRTF to string
						cDataRow("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)

						If cDataRow("ACTIVITY Details") = String.Empty Then
							cDataRow("ACTIVITY DetailsIcon") = False
						Else
							cDataRow("ACTIVITY DetailsIcon") = True
						End If
					Catch ex As Exception
					End Try
				End If
			Catch ex As Exception
				Throw New Exception("ACTIVITY lDisplayPrivateFields", ex)
			End Try

			'Done
			cDataRow.EndEdit()
			' True is the only value returned; every failure surfaces as an exception, re-wrapped
			' below with the same message.
			PopulateDataRowFromActivity = True
		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try

	End Function

End Class
