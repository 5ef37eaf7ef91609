Imports Act.Shared

Partial Public Class Activities


	''' <summary>
	''' Builds a calendar row from a contact date field instead of an activity. The contact
	''' stands in for the activity, and the remaining flags get fixed values.
	''' </summary>
	Public Shared Sub RefreshEventRow(ByVal HostFramework As Act.Framework.ActFramework, ByRef cRow As DataRow, _
	  ByRef oContact As Act.Framework.Contacts.Contact, ByRef cFieldDescrip As Act.Framework.Contacts.ContactFieldDescriptor, _
	  ByVal lShowActColorRules As Boolean, ByVal lAnnualOccurance As Boolean, ByVal CurrentScheduleYear As Integer)

		'used to be against t_ACTIVITY but now use activityOccurance  which allows the string AActivityActivityCalendarRules use t_Activity
		'and can pass some t_ACTIVITY related fields

		Try

			' BeginEdit holds back change events and constraint checks until EndEdit, so the
			' grid only sees the row once every column below has been filled.
			cRow.BeginEdit()

			'yes it was added later not sure needed to delete annual before less confusing
			cRow.Item("ACTIVITY AnnualDate") = lAnnualOccurance

			If lAnnualOccurance = True Then
				'2/2/2009 can't delete annual events from calendar listview all event stay
				'should be same as returning false but since both true/false stay dont return true
			End If


			'EventOccurrence can be annual
			cRow.Item("ACTIVITY ACCESSORID") = oContact.ID()
			cRow.Item("ACTIVITY AccessorName") = oContact.LastEditor()
			cRow.Item("ACTIVITY EditDate") = oContact.LastModified
			cRow.Item("ACTIVITY AccessorActivityId") = oContact.ID()

			' Every ID column takes the contact's ID. Two date fields on the same contact
			' therefore produce rows with the same ActivityId.
			cRow.Item("ACTIVITY ActivityId") = oContact.ID()
			cRow.Item("ACTIVITY ActivityIdString") = oContact.ID().ToString ' make a string so it can be used for sort / groubing
			cRow.Item("ACTIVITY ActivitySeriesAppliedId") = oContact.ID() ' just need to set it does ot seem to be used

			cRow.Item("ACTIVITY AlarmDue") = False

			cRow.Item("ACTIVITY AssociatedWith") = "AssociatedWith"

			cRow.Item("ACTIVITY BannerColor") = Color.HotPink.ToArgb

			cRow.Item("ACTIVITY IsCleared") = False

			'calendar off to all start to off in privacy
			cRow.Item("ACTIVITY CalendarAccessLevel") = ""

			cRow.Item("ACTIVITY CreateDate") = DateTime.Now

			cRow.Item("ACTIVITY Details") = ""

			cRow.Item("ACTIVITY Duration") = 0
			' Treats Duration as 100-nanosecond ticks, with 10,000,000 per second.
			' 36,000,000,000 ticks gives 60 minutes and 1 hour. Here Duration is 0, so both
			' values are 0.
			cRow.Item("ACTIVITY DurationValue") = cRow.Item("ACTIVITY Duration") / 10000000 / 60
			cRow.Item("ACTIVITY DurationValueHours") = cRow.Item("ACTIVITY Duration") / 10000000 / 60 / 60
			cRow.Item("ACTIVITY DurationDaysUp") = 0

			cRow.Item("ACTIVITY EditDate") = oContact.LastModified
			cRow.Item("ACTIVITY EndTime") = DateTime.Now

			cRow.Item("ACTIVITY EventName") = cFieldDescrip.DisplayName

			cRow.Item("ACTIVITY HasAttachment") = False

			cRow.Item("ACTIVITY IsAlarmCleared") = False
			cRow.Item("ACTIVITY IsAlarmed") = False
			cRow.Item("ACTIVITY IsEvent") = False
			cRow.Item("ACTIVITY IsInvitationAcknowledged") = False

			cRow.Item("ACTIVITY IsLoggedUserOnlyParticipant") = True
			cRow.Item("ACTIVITY IsLoggedUserOrganizer") = True
			cRow.Item("ACTIVITY IsLoggedUsersInstance") = True
			cRow.Item("ACTIVITY IsOrganizersInstance") = True

			cRow.Item("ACTIVITY IsPrivate") = False
			cRow.Item("ACTIVITY IsRecurEndless") = False
			cRow.Item("ACTIVITY IsRecurringEvent") = False
			cRow.Item("ACTIVITY IsTimeless") = False

			cRow.Item("ACTIVITY LeadMinutes") = 0
			cRow.Item("ACTIVITY Location") = oContact.Company

			If lAnnualOccurance Then
				' In annual mode Duration no longer holds ticks but the number of years
				' between the stored date and the schedule year. For example, a date stored 30
				' years before CurrentScheduleYear gives 30. DurationValue and
				' DurationValueHours were already worked out from 0 above and are not
				' recalculated from this value.
				Dim dOccurenceDate As DateTime = DateTime.Parse(cFieldDescrip.GetValue(oContact).date)
				'was slq date  examples of shor sql dates '23/08/1969 12:00:00 AM'  '04/05/1969 12:00:00 AM'
				cRow.Item("ACTIVITY Duration") = CurrentScheduleYear - dOccurenceDate.Year
				' Moves the stored month and day into the schedule year. AddYears turns
				' February 29 into February 28 when the target year is not a leap year.
				' OccurTime and OccurEndTime are equal, so the event has no length.
				dOccurenceDate = dOccurenceDate.AddYears(CurrentScheduleYear - dOccurenceDate.Year)
				cRow.Item("ACTIVITY OccurTime") = dOccurenceDate
				cRow.Item("ACTIVITY OccurEndTime") = dOccurenceDate
			Else
				' Keeps the date part and adds the time of day rounded up to the next
				' 10-minute mark. For example, 9:01 becomes 9:10, 9:10 stays 9:10, and 9:11
				' becomes 9:20. The end time is set to the same value.
				cRow.Item("ACTIVITY OccurTime") = DateTime.Parse(cFieldDescrip.GetValue(oContact).date).AddMinutes(System.Math.Ceiling(cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10) * 10)
				cRow.Item("ACTIVITY OccurEndTime") = DateTime.Parse(cFieldDescrip.GetValue(oContact).date).AddMinutes(System.Math.Ceiling(cFieldDescrip.GetValue(oContact).TimeOfDay.TotalMinutes / 10) * 10)
			End If

			cRow.Item("ACTIVITY Priority") = "Event"
			cRow.Item("ACTIVITY PriorityName") = "Event"
			cRow.Item("ACTIVITY PrioritySortId") = 99

			cRow.Item("ACTIVITY Regarding") = cFieldDescrip.DisplayName & " event"

			cRow.Item("ACTIVITY ScheduledBy") = oContact.RecordManager
			cRow.Item("ACTIVITY ScheduledFor") = oContact.LastEditor
			cRow.Item("ACTIVITY ScheduledWith") = oContact.FullName

			'please forget use of cActivity.ScheduledWithEmail as if we use act or outlook wuld get a contact email
			'no contact email intead is a migrate concept
			If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL") IsNot Nothing Then
				' If the database has no such field, this column keeps whatever the row held
				' before. The same applies to phone and extension below.
				cRow.Item("ACTIVITY ScheduledWithEmail") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(oContact)
			End If

			cRow.Item("ACTIVITY ScheduledWithCompany") = oContact.Company

			If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE") IsNot Nothing Then
				cRow.Item("ACTIVITY ScheduledWithPhone") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE").GetValue(oContact)
			End If
			If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX") IsNot Nothing Then
				cRow.Item("ACTIVITY ScheduledWithPhoneExt") = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_SUFFIX").GetValue(oContact)
			End If

			'set/reset earlier if in future want to change event date
			cRow.Item("ACTIVITY StartTime") = cFieldDescrip.GetValue(oContact)
			Dim calSt As System.Globalization.Calendar = New System.Globalization.GregorianCalendar()
			' Must run after OccurTime is set, because week and month come from OccurTime, not
			' from the raw StartTime. With the FirstDay rule and Monday as the first day, week
			' 1 is the partial week holding January 1. If January 1 is a Sunday, the Monday
			' after it is already week 2.
			cRow.Item("ACTIVITY StartTimeWeek") = calSt.GetWeekOfYear(cRow.Item("ACTIVITY OccurTime"), Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
			cRow.Item("ACTIVITY StartTimeMonth") = cRow.Item("ACTIVITY OccurTime").Month

			cRow.Item("ACTIVITY Type") = "EventDate: " & cFieldDescrip.DisplayName

			cRow.Item("ACTIVITY UseAllDayBanner") = False

			' Columns.Item returns Nothing for a missing column name, so these two columns are
			' optional in the table. Any error here is swallowed so the row still reaches
			' EndEdit.
			Try
				If cRow.Table.Columns.Item("ACTIVITY Details") IsNot Nothing Then
					cRow.Item("ACTIVITY Details") = ""
				End If
				If cRow.Table.Columns.Item("ACTIVITY DetailsIcon") IsNot Nothing Then
					cRow.Item("ACTIVITY DetailsIcon") = False
				End If
			Catch cex As Exception

			End Try


			cRow.EndEdit()

		Catch exAnyException As Exception

			Throw exAnyException
		End Try

	End Sub

	''' <summary>
	''' Copies one Act activity into a grid row. The optional ACTActivity column keeps the
	''' activity object itself.
	''' </summary>
	Public Shared Sub RefreshActivityRowAdd(ByRef cRow As DataRow, ByRef cActivity As Act.Framework.Activities.ActivityTemplate, ByVal lShowActColorRules As Boolean,
	  ByVal lPullContactFields As Boolean, ByVal RTFBox As RichTextBox)

		Try
			cRow.BeginEdit()

			If cRow.Table.Columns.Item("ACTActivity") IsNot Nothing Then
				cRow("ACTActivity") = cActivity
			End If

			Dim ScheduledWith = String.Empty
			Dim slWEmail = String.Empty
			Dim slWCompany = String.Empty
			Dim sCustom1 As String = ""
			Dim sCustom2 As String = ""

			'get the first name else the last in we are using recentnames
			For Each cActivityContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
				If ScheduledWith = String.Empty Then
					ScheduledWith = cActivityContact.DisplayName
					slWEmail = cActivityContact.EmailAddress
					slWCompany = cActivityContact.CompanyName
				Else
					ScheduledWith &= "," & cActivityContact.DisplayName
				End If
			Next

			If lPullContactFields Then

			End If

			cRow.Item("ACTIVITY CUSTOM1") = sCustom1
			cRow.Item("ACTIVITY CUSTOM2") = sCustom2

			cRow.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId
			cRow.Item("ACTIVITY AccessorName") = cActivity.AccessorName
			cRow.Item("ACTIVITY ActivityId") = cActivity.ActivityId
			cRow.Item("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
			cRow.Item("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
			cRow.Item("ACTIVITY AlarmDue") = cActivity.AlarmDue()
			cRow.Item("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb

			Dim lIsCleared As Boolean = False
			lIsCleared = cActivity.IsCleared()
			cRow.Item("ACTIVITY IsCleared") = lIsCleared
			cRow.Item("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
			cRow.Item("ACTIVITY CreateDate") = DateTime.Now
			cRow.Item("ACTIVITY ACCESSORID") = cActivity.AccessorId
			cRow.Item("ACTIVITY Duration") = cActivity.Duration
			' Converts ticks to minutes and hours. 54,000,000,000 ticks gives 90 minutes and
			' 1.5 hours.
			cRow.Item("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
			cRow.Item("ACTIVITY DurationValueHours") = cActivity.DurationValue / 10000000 / 60 / 60
			cRow.Item("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
			cRow.Item("ACTIVITY EditDate") = DateTime.Now

			cRow.Item("ACTIVITY EndTime") = cActivity.EndTime
			cRow.Item("ACTIVITY ExternalId") = cActivity.ExternalId
			cRow.Item("ACTIVITY HasAttachment") = cActivity.HasAttachment
			cRow.Item("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
			cRow.Item("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
			cRow.Item("ACTIVITY IsEvent") = cActivity.IsEvent
			cRow.Item("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
			cRow.Item("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
			cRow.Item("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
			cRow.Item("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
			cRow.Item("ACTIVITY IsPrivate") = cActivity.IsPrivate
			cRow.Item("ACTIVITY IsTimeless") = cActivity.IsTimeless
			cRow.Item("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
			cRow.Item("ACTIVITY Location") = cActivity.Location
			cRow.Item("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
			cRow.Item("ACTIVITY OccurTime") = cActivity.OccurTime
			'for annual like a event date needed so you can split back into occuring accurances when necessary
			cRow.Item("ACTIVITY OccurEndTime") = cActivity.OccurEndTime '<- does not seem to look at it

			cRow.Item("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId

			cRow.Item("ACTIVITY OriginalTime") = cActivity.OriginalTime

			cRow.Item("ACTIVITY Priority") = cActivity.Priority.ToString
			cRow.Item("ACTIVITY PriorityId") = cActivity.PriorityId
			cRow.Item("ACTIVITY PriorityName") = cActivity.PriorityName
			cRow.Item("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
			cRow.Item("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
			cRow.Item("ACTIVITY Regarding") = cActivity.Regarding
			cRow.Item("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
			cRow.Item("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
			cRow.Item("ACTIVITY ScheduledWith") = ScheduledWith
			'i think the ui do not make acty unique
			'Update: When  the first name and email of same contact not used(most always) not distinct in grid
			'so band aid use ACTIVITY ScheduledWithEmail in Activity group by
			cRow.Item("ACTIVITY ScheduledWithEmail") = slWEmail
			cRow.Item("ACTIVITY ScheduledWithCompany") = slWCompany
			cRow.Item("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone

			'this would server to give a simbling room for any rows and dalata from persistence
			cRow.Item("ACTIVITY SourceId") = cActivity.SourceId.ToString

			cRow.Item("ACTIVITY StartTime") = cActivity.StartTime
			'bipair use bendday or activity plugin instead of next/prev day now

			'https://docs.microsoft.com/en-us/office/troubleshoot/use-interop-library-get-week-number-specified-date
			Dim cal As System.Globalization.Calendar = New System.Globalization.GregorianCalendar()
			' Week and month come from OccurTime, as in RefreshEventRow, so both kinds of row
			' group the same way.
			cRow.Item("ACTIVITY StartTimeWeek") = cal.GetWeekOfYear(cActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
			cRow.Item("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month

			cRow.Item("ACTIVITY Type") = cActivity.Type.ToString
			cRow.Item("ACTIVITY TypeId") = cActivity.TypeId
			cRow.Item("ACTIVITY TypeName") = cActivity.TypeName
			cRow.Item("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner

			Try
				'activity.details is rft with long formatting strings include pretty much extrapolates the rtf string but keeps font
				'******* TextRange conversions are required here
				Dim sActivityDetailsRTF As String = cActivity.Details
				' The RichTextBox is used to turn the RTF details into plain text. If the
				' conversion fails, the error is swallowed, and Details and DetailsIcon keep
				' their earlier values while the row is still committed.
				sActivityDetailsRTF = RTF.ConvertMEMOtoASC(sActivityDetailsRTF, RTFBox)

				cRow.Item("ACTIVITY Details") = sActivityDetailsRTF

				' DetailsIcon is True only when the converted text is not empty.
				If cRow.Item("ACTIVITY Details") = String.Empty Then
					cRow.Item("ACTIVITY DetailsIcon") = False
				Else
					cRow.Item("ACTIVITY DetailsIcon") = True
				End If

			Catch exAnyException As Exception

			End Try

			cRow.EndEdit()

		Catch exAnyException As Exception

			Throw exAnyException
		End Try

	End Sub

	Public Shared Function GetCurrentContact(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentIDString As String, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.Contact

		Try

			Dim oContactList As Act.Framework.Contacts.ContactList

			'to get current do a query id for now get from current
			Dim cLingQuiresID As Guid() = New Guid(0) {}
			' CurrentIDString must be in GUID format, otherwise the Guid constructor throws
			' and the exception is passed on.
			cLingQuiresID(0) = New Guid(CurrentIDString)

			oContactList = HostFramework.Contacts.GetContactsByID(Nothing, cLingQuiresID)
			'in the gid only versions created when we inkved prefare this should make a new obhect weeher did in flux no query needed
			If SetCurrent Then
				HostApplication.ApplicationState.CurrentContact = oContactList.Item(0)
				HostApplication.ApplicationState.CurrentContact.Update()
			End If

			Return oContactList.Item(0)

		Catch exAnyException As Exception

			Throw exAnyException
		End Try
	End Function

	''' <summary>
	''' Looks up every contact linked to the activity. With SetCurrent, switches the contact
	''' view to list view and then makes these contacts the current contact list.
	''' </summary>
	Public Shared Function GetCurrentContacts(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityContactCollection As Act.Framework.Activities.ActivityContactCollection, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.ContactList

		Try
			'should can condense GetCurrentContact by not setting by using this maytbe do later

			Dim cLingQuiresID As Guid() = New Guid(ActivityContactCollection.Count() - 1) {}

			Dim llCount As Integer = 0

			For Each activityContact As Act.Framework.Activities.ActivityContact In ActivityContactCollection
				cLingQuiresID(llCount) = activityContact.Key
				llCount += 1
			Next

			Dim oContactList As Act.Framework.Contacts.ContactList
			oContactList = HostFramework.Contacts.GetContactsByID(Nothing, cLingQuiresID)

			If SetCurrent Then
				'I think prior is suspect do this
				HostApplication.UIContactManager.ShowListView()
				'test if conserving the pager here aling setting t_CONTACT
				Gallanex.Common.Classes.Contacts.SetCurrentContactList(HostApplication, oContactList)

			End If

			Return oContactList

		Catch exAnyException As Exception

			Throw exAnyException
		End Try
	End Function


	Public Shared Function GetCurrentContactsFromActivityList(ByVal HostFramework As Act.Framework.ActFramework, ByRef cActivityList() As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList

		Try
			'repace in ACT/OL in level as have SELECTEDCONTACTLIST with ContactListFromActivityArray
			'use the datagrid OriginalActivity for Activity

			Dim ActivityList As Act.Framework.Activities.Activity
			Dim ActivityContact As Act.Framework.Activities.ActivityContact

			Dim lKeyObj As Object
			' Declared as Object, so Add and Count are late-bound calls.
			Dim lContactKeys As Object = New ArrayList()

			For Each ActivityList In cActivityList
				' Private activities organized by someone other than the logged-in user add no
				' contacts. Because And is used, both sides are always evaluated.
				If ActivityList.IsPrivate = True And ActivityList.IsLoggedUserOrganizer = False Then
					'do not add
				Else
					' Keys are collected as they are, so a contact linked to several
					' activities appears more than once in the ID array.
					For Each ActivityContact In ActivityList.GetActivityContactsFromDB()
						lContactKeys.add(ActivityContact.Key)
					Next
				End If
			Next

			' Upper bound count - 1 gives exactly one slot per key. An empty list gives a
			' zero-length array.
			Dim lContactIDS As Guid() = New Guid(lContactKeys.count() - 1) {}

			Dim llCount = 0
			For Each lKeyObj In lContactKeys
				lContactIDS(llCount) = lKeyObj
				llCount += 1
			Next

			Dim oContactList As Act.Framework.Contacts.ContactList

			oContactList = HostFramework.Contacts.GetContactsByID(Nothing, lContactIDS)

			Return oContactList

		Catch exAnyException As Exception

			Throw exAnyException
		End Try
	End Function



	''' <summary>
	''' Returns the users on the activity plus the activity's AccessorId. The first loop only
	''' counts users to size the array, and the second loop fills it. Both loops must see the
	''' same contacts.
	''' </summary>
	Public Shared Function GetUsers(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList
		Try
			Dim lCount As Integer = 0
			Dim lForStartColumn As Integer = 0
			Dim ActivityContact As Act.Framework.Activities.ActivityContact

			For Each ActivityContact In activity.ActivityContacts
				If ActivityContact.ContactType = Act.Framework.Contacts.ContactType.User Then
					lForStartColumn += 1
				End If
			Next

			Dim cContactIDS As Guid() = New Guid(lForStartColumn + 1) {}

			For Each ActivityContact In activity.ActivityContacts
				If ActivityContact.ContactType = Act.Framework.Contacts.ContactType.User Then
					cContactIDS(lCount) = ActivityContact.Key
					lCount += 1
				End If
			Next

			' The accessor goes right after the users. With 2 users, slots 0 and 1 hold the
			' users and slot 2 holds AccessorId.
			cContactIDS(lForStartColumn) = activity.AccessorId

			Dim oContactList As Act.Framework.Contacts.ContactList
			oContactList = HostFramework.Contacts.GetContactsByID(Nothing, cContactIDS)

			Return oContactList
		Catch exAnyException As Exception

			Throw exAnyException
		End Try
	End Function

	''' <summary>
	''' Combines the activity's contacts, the given list and, optionally, AccessorId in one
	''' lookup.
	''' </summary>
	Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity, ByVal OnlyContacts As Boolean, ByVal IncludeScheduledFor As Boolean, ByVal cContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList

		Try

			' For now we cannot have more typ for Actiovity Contacts not users ScheduleFor so we have two list ok with 3 types you want the third it can be added
			' pay attension may be activity.AccessorId should not replace ActivityList.GetActivityContactsFromDB()
			Dim cContactIDS As Guid()
			' This is an upper bound, not a count. With 3 activity contacts, 2 listed contacts
			' and IncludeScheduledFor, it is 5: slots 0 to 2 hold activity contacts, 3 to 4
			' hold the list, and 5 holds AccessorId.
			Dim lFaTotal = activity.ActivityContacts.Count - 1 + cContactList.Count
			If IncludeScheduledFor Then lFaTotal += 1

			cContactIDS = New Guid(lFaTotal) {}

			Dim lCount As Integer = 0
			Dim ActivityContact As Act.Framework.Activities.ActivityContact

			For Each ActivityContact In activity.ActivityContacts
				If OnlyContacts Then
					If ActivityContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
						cContactIDS(lCount) = ActivityContact.Key
						lCount += 1
					End If
				Else
					cContactIDS(lCount) = ActivityContact.Key
					lCount += 1
				End If
			Next
			For Each ocontact As Act.Framework.Contacts.Contact In cContactList
				cContactIDS(lCount) = ocontact.ID
				lCount += 1
			Next

			' AccessorId always goes in the last slot, whatever OnlyContacts filtered out.
			If IncludeScheduledFor Then cContactIDS(lFaTotal) = activity.AccessorId

			Dim oContactList As Act.Framework.Contacts.ContactList
			oContactList = HostFramework.Contacts.GetContactsByID(Nothing, cContactIDS)

			Return oContactList
		Catch exAnyException As Exception

			Throw exAnyException
		End Try

	End Function

	Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity, ByVal OnlyContacts As Boolean, ByVal IncludeScheduledFor As Boolean) As Act.Framework.Contacts.ContactList

		Try
			' pay atension may be activity.AccessorId should not replace ActivityList.GetActivityContactsFromDB()
			Dim cContactIDS As Guid()
			' With 3 activity contacts and IncludeScheduledFor, the upper bound is 3 and
			' AccessorId goes in slot 3. With no contacts and no accessor, it is -1, which
			' gives an empty array.
			Dim lFaTotal = activity.ActivityContacts.Count - 1
			If IncludeScheduledFor Then lFaTotal += 1

			cContactIDS = New Guid(lFaTotal) {}

			Dim lCount As Integer = 0
			Dim ActivityContact As Act.Framework.Activities.ActivityContact

			For Each ActivityContact In activity.ActivityContacts
				If OnlyContacts Then
					If ActivityContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
						cContactIDS(lCount) = ActivityContact.Key
						lCount += 1
					End If
				Else
					cContactIDS(lCount) = ActivityContact.Key
					lCount += 1
				End If
			Next

			If IncludeScheduledFor Then cContactIDS(lFaTotal) = activity.AccessorId

			Dim oContactList As Act.Framework.Contacts.ContactList
			oContactList = HostFramework.Contacts.GetContactsByID(Nothing, cContactIDS)

			Return oContactList
		Catch exAnyException As Exception

			Throw exAnyException
		End Try

	End Function

	''' <summary>
	''' OnlyContacts keeps only entries of ContactType.Contact. AccessorId is never added here.
	''' </summary>
	Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity, ByVal OnlyContacts As Boolean) As Act.Framework.Contacts.ContactList

		Try
			' pay atension may be activity.AccessorId should not replace ActivityList.GetActivityContactsFromDB()

			Dim cContactIDS As Guid()

			cContactIDS = New Guid(activity.ActivityContacts.Count() - 1) {}

			Dim lCount As Integer = 0
			Dim ActivityContact As Act.Framework.Activities.ActivityContact

			For Each ActivityContact In activity.ActivityContacts
				If OnlyContacts Then
					If ActivityContact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
						cContactIDS(lCount) = ActivityContact.Key
						lCount += 1
					End If
				Else
					cContactIDS(lCount) = ActivityContact.Key
					lCount += 1
				End If
			Next

			Dim oContactList As Act.Framework.Contacts.ContactList
			oContactList = HostFramework.Contacts.GetContactsByID(Nothing, cContactIDS)

			Return oContactList
		Catch exAnyException As Exception

			Throw exAnyException
		End Try

	End Function

End Class
