' Shared helpers that connect Act! activity data to grid and calendar screens: they open the edit,
' clear, un-clear and delete flows for an activity, run filtered activity queries, and turn
' contact data into text for grid cells. The edit and clear methods choose between the Act!
' dialogs and an extended editor through the EditStyle argument, and use the shared ACTAPP
' application object for dialogs and dialog ownership. The per-entity queries differ only in which
' entity slot they fill before delegating to one common query. The task list and the calendar
' differ only in whether recurring activities give their first instance or every occurrence.
' PopulateDataRowFromActivityContacts calls GetDataStringFromField once per contact and column and
' merges the results into one row; most methods log failures and return a neutral value, while
' DeleteActivity passes exceptions to its caller.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Text
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.ActivityAccessors
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Global
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Note = Act.Framework.Notes.Note
Imports History = Act.Framework.Histories.History

Partial Public Class Activities

#Region "Private Property"
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Opens the editor for the activity behind a grid row and returns True only when an edit was
    ''' saved. Date-event rows are not edited here; instead the user may jump to the owning contact.
    ''' A cleared activity must first be un-cleared through the Act! prompt, and declining leaves
    ''' editFlag False. Any path that reaches End Function without a Return gives the Boolean
    ''' default False: a date event, a missing activity, an edit style matching neither case, or a
    ''' logged exception.
    ''' </summary>
    Public Shared Function EditActivityFromGridEx(ByVal HostFramework As ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal drv As DataRowView, ByVal lShowDetails As Boolean, ByVal lisOrganzer As Boolean, ByVal CurrentOwner As Contact, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Dim cActivity As Activity
        Dim cContact As Contact
        Dim sMessage As String
        Try
            ' IsEventDate decides from the row alone; the activity id column is then used only to
            ' find the contact whose date should be edited.
            If IsEventDate(drv) Then
                sMessage = "Can not edit a date event from the calendar."
                If MessageBox.Show(sMessage & vbCr & "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    cContact = Activities.GetCurrentContact(HostFramework, drv("ACTIVITY ActivityId").ToString, True)
                    ShowContact(ACTAPP, cContact)
                End If
            Else
                ' The row's "ACTIVITY ActivityId" column holds the guid. A Nothing result means
                ' the activity could not be found, which the Else branch reports to the user.
                cActivity = Activities.GetActivityByGuid(HostFramework, drv("ACTIVITY ActivityId"), CType(1, FirstInstanceRestriction), lisOrganzer)
                If Not cActivity Is Nothing Then
                    Dim editFlag As Boolean = False
                    If CBool(cActivity.IsCleared) Then
                        If ACTAPP.UIActivityManager.UnClearActivity(cActivity) = DialogResult.Yes Then editFlag = True
                    Else
                        ' Both branches set editFlag, so any activity that is not cleared can be
                        ' edited whether or not the logged user organizes it.
                        If cActivity.IsLoggedUserOrganizer Then
                            editFlag = True
                        Else
                            editFlag = True  'A user should be able to edit his own activity regardless of the user it was assigned to.
                        End If
                    End If

                    If editFlag Then
                        ' GDI maps OK from the Act! edit dialog to True. WinFormAutoPlugin passes
                        ' the activity and both sub-entity managers to EditActivityExtened and
                        ' returns its result.
                        Select Case cEditStyle
                            Case EditStyle.GDI
                                If (ACTAPP.UIActivityManager.EditActivity(cActivity, lShowDetails) = DialogResult.OK) Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Case EditStyle.WinFormAutoPlugin
                                Return EditActivityExtened(HostFramework, EntityDataMode, cActivity, False, cEntityManagerExtended, cEntityManagerRelation)
                        End Select

                    End If
                Else
                    MessageBox.Show("ERROR 1103-guid: The appointment could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity:guid")
        End Try


    End Function

    ''' <summary>
    ''' Deletes Selected Activity
    ''' </summary>
    Public Shared Function DeleteActivity(ByVal HostFramework As ActFramework, ByVal cActivity As Activity, ByVal cAccessor As ActivityAccessor, ByVal bShowMessage As Boolean) As Boolean

        ' Returns True only when a single activity or a recurrence was deleted, and False when any
        ' prompt is cancelled. For an activity that belongs to a series, the series items are
        ' deleted after an OK prompt, but bBooleanToReturn is not set there, so that branch
        ' returns False even when the deletion ran. Exceptions are rethrown rather than logged.
        Dim bRecurrence As Boolean
        Dim bBooleanToReturn As Boolean
        Dim dlgDeleteRecurringDialog As DeleteConfirmationDialogRecurring
        Dim lResultMessageBox As DialogResult

        Try

            ' Without an accessor, one is built from the activity's own accessor id and name so
            ' that the framework delete calls always receive one.
            If cAccessor Is Nothing Then _
                cAccessor = New ActivityAccessor(cActivity.AccessorId, cActivity.AccessorName, Nothing)

            If cActivity.ActivitySeriesAppliedId <> Guid.Empty Then
                If MessageBox.Show("Are you sure you want to delete this activity series?", "Activity Series", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
                    HostFramework.Activities.DeleteActivitySeriesItems(cActivity, cAccessor)
                End If
            Else
                ' True is the default passed as the third argument of DeleteActivity; only a
                ' recurring activity can change it, through the choice made in
                ' DeleteConfirmationDialogRecurring.
                bRecurrence = True
                If cActivity.RecurSpec.Period <> ActivityRecurPeriod.None Then
                    dlgDeleteRecurringDialog = New DeleteConfirmationDialogRecurring

                    ' The dialog is disposed on both the cancel path and the continue path,
                    ' because a form shown with ShowDialog is not disposed when it closes.
                    If dlgDeleteRecurringDialog.ShowDialog = DialogResult.Cancel Then
                        bBooleanToReturn = False
                        dlgDeleteRecurringDialog.Dispose()

                        Return bBooleanToReturn
                    End If

                    bRecurrence = dlgDeleteRecurringDialog.AllOccurrences
                    dlgDeleteRecurringDialog.Dispose()
                ElseIf bShowMessage Then
                    If cActivity.IsOrganizersInstance Then

                        If cActivity.AssociatedWith.Length > 0 Then
                            lResultMessageBox = MessageBox.Show("Deleting the selected activity will delete is for all contacts and group/company associations. Do you want to continue?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Else
                            lResultMessageBox = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        End If
                    Else
                        lResultMessageBox = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    End If

                    ' Any answer other than OK, including closing the box, ends the method before
                    ' the framework delete runs.
                    If lResultMessageBox <> DialogResult.OK Then
                        Return False
                    End If

                End If

                ' Reached for a non-recurring activity after confirmation, or for a recurring one
                ' after its dialog; bRecurrence carries the all-occurrences choice.
                HostFramework.Activities.DeleteActivity(cActivity, cAccessor, bRecurrence)

                bBooleanToReturn = True
            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return bBooleanToReturn
    End Function

    ''' <summary>
    ''' Shows the Act! clear dialog for an activity and returns its DialogResult. Both edit styles
    ''' run the same steps: fetch the dialog by interface name from ACTAPP, set the activity and the
    ''' grantor, and show it modally with ACTAPP as owner. None means the dialog could not be
    ''' obtained and Abort means an exception was caught. An edit style matching neither case also
    ''' returns None, the DialogResult default.
    ''' </summary>
    Public Shared Function ClearActivity(ByVal HostFramework As ActFramework, ByVal Activity As Activity, ByVal cGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor, ByVal cEditStyle As EditStyle) As DialogResult
        Dim bDialog As IClearActivityDialog
        Dim bDialogExtended As IClearActivityDialog


        Try
            ' With no grantor given, the grantor is looked up by the activity's organizer user id,
            ' so the dialog always receives the organizer's calendar delegate context.
            If cGrantor Is Nothing Then
                cGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Activity.OrganizeUserId)
            End If

            Select Case cEditStyle
                Case EditStyle.GDI
                    ' Retrieve a ClearActivityDialog
                    bDialog = TryCast(ACTAPP.GetDialog("Act.UI.IClearActivityDialog"), Act.UI.IClearActivityDialog)
                    If Not bDialog Is Nothing Then
                        ' Assign the Activity property
                        bDialog.Activity = Activity

                        ' Assign the GrantorContext property
                        bDialog.GrantorContext = cGrantor

                        ' Show the dialog and set the return value
                        ClearActivity = bDialog.ShowDialog(ACTAPP)

                        ' Exit Function returns the value already assigned to the ClearActivity
                        ' function name.
                        Exit Function
                    Else
                        ClearActivity = DialogResult.None

                        Exit Function
                    End If

                Case EditStyle.WinFormAutoPlugin
                    bDialogExtended = TryCast(ACTAPP.GetDialog("Act.UI.IClearActivityDialog"), Act.UI.IClearActivityDialog)
                    If Not bDialogExtended Is Nothing Then
                        ' Assign the Activity property
                        bDialogExtended.Activity = Activity

                        ' Assign the GrantorContext property
                        bDialogExtended.GrantorContext = cGrantor

                        ' Show the dialog and set the return value
                        ClearActivity = bDialogExtended.ShowDialog(ACTAPP)
                        Return ClearActivity
                    Else
                        ClearActivity = DialogResult.None
                        Return ClearActivity
                    End If

            End Select
        Catch ex As Exception
            ClearActivity = DialogResult.Abort
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper over the Act! un-clear prompt that turns any exception into DialogResult.Abort
    ''' instead of letting it reach the caller.
    ''' </summary>
    Public Shared Function UnClearActivity(ByVal cActivity As Act.Framework.Activities.Activity) As DialogResult
        Try
            Return ACTAPP.UIActivityManager.UnClearActivity(cActivity)
        Catch ex As Exception
            Return DialogResult.Abort
        End Try

    End Function

    ''' <summary>
    ''' Each of these four entity queries fills exactly one of the contact, company, group and
    ''' opportunity slots of GetActivitiesForACTEntity and leaves the others Nothing. The date
    ''' range, the type, priority and user datasets, the flags and the recurrence restriction pass
    ''' through unchanged.
    ''' </summary>
    Public Shared Function GetActivitiesForContact(ByVal HostFramework As ActFramework, ByVal Contact As Contact, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Contact, Nothing, Nothing, Nothing, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction)
    End Function

    Public Shared Function GetActivitiesforCompany(ByVal HostFramework As ActFramework, ByVal Company As Company, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Nothing, Company, Nothing, Nothing, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction)
    End Function

    Public Shared Function GetActivitiesforGroup(ByVal HostFramework As ActFramework, ByVal Group As Group, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Nothing, Nothing, Group, Nothing, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction)
    End Function

    Public Shared Function GetActivitiesforOpportunity(ByVal HostFramework As ActFramework, ByVal Opportunity As Opportunity, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean, ByVal iFirstOccuranceRestriction As FirstInstanceRestriction) As ActivityList
        Return GetActivitiesForACTEntity(HostFramework, Nothing, Nothing, Nothing, Opportunity, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, iFirstOccuranceRestriction)
    End Function

    ''' <summary>
    ''' The task list and the calendar use the same query and differ only in FirstInstanceOnly here
    ''' versus AllOccurrences below. A weekly meeting therefore appears once in the task list but on
    ''' each of its dates in the calendar.
    ''' </summary>
    Public Shared Function GetActivitiesForTaskList(ByVal HostFramework As ActFramework, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean) As ActivityList
        Return Activities.GetActivities(HostFramework, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, FirstInstanceRestriction.FirstInstanceOnly)
    End Function

    Public Shared Function GetActivitiesForCalendar(ByVal HostFramework As ActFramework, ByVal StartDate As Date, ByVal EndDate As Date, ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet, ByVal dsUsers As DataSet, ByVal ShowCleared As Boolean, ByVal ShowPrivate As Boolean, ByVal ShowOnlyTimeless As Boolean) As ActivityList
        Return Activities.GetActivities(HostFramework, StartDate, EndDate, dsTypes, dsPriorities, dsUsers, ShowCleared, ShowPrivate, ShowOnlyTimeless, FirstInstanceRestriction.AllOccurrences)
    End Function

    ''' <summary>
    ''' Returns the activities of one series, sorted ascending by SortDate, with recurring items
    ''' limited to their first instance. On failure the error is logged and Nothing is returned, so
    ''' callers must check for Nothing before using the list.
    ''' </summary>
    Public Shared Function GetActivitySeriesListByGuid(ByVal HostFramework As ActFramework, ByVal ActivitySeriesAppliedId As Guid) As ActivityList

        Try
            Dim cDesc As ActivityFieldDescriptor
            Dim cSortCriteria As ActivitySortCriteria
            ' This range spans all stored dates, so the series filter alone decides what is
            ' returned. 1753 is the lowest date SQL Server's datetime type accepts.
            Dim sStartDate As Date = New Date(1753, 1, 1, 0, 0, 0)
            Dim sEndDate As Date = New Date(9999, 1, 1, 23, 59, 59)

            cDesc = New ActivityFieldDescriptor(ActivityField.SortDate)
            cSortCriteria = New ActivitySortCriteria(cDesc, System.ComponentModel.ListSortDirection.Ascending)
            Dim alFilters As New ArrayList()

            Dim cFilter As ActivityComparisonFilterCriteria
            ' The only filter is equality on ActivitySeriesAppliedId, the same field
            ' DeleteActivity compares with Guid.Empty to detect a series.
            cFilter = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.ActivitySeriesAppliedId), ComparisonFilterCriteria.Operation.EqualTo, ActivitySeriesAppliedId)
            alFilters.Add(cFilter)

            ' GetTaskListItems takes a typed IActivityFilterCriteria array, so the ArrayList is
            ' copied into an array declared with upper bound Count - 1, which holds exactly Count
            ' elements in VB.
            Dim ResultFilters(alFilters.Count - 1) As IActivityFilterCriteria
            alFilters.CopyTo(ResultFilters)

            Dim cList As ActivityList = HostFramework.Activities.GetTaskListItems(cSortCriteria, ResultFilters, sStartDate, sEndDate, FirstInstanceRestriction.FirstInstanceOnly, False)
            Return cList

        Catch ex As Exception
            LogError.Write(ex, "GetActivitySeriesListByGuid")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up one activity by id through an In filter over a one-element array, narrowed by two
    ''' further filters. Like the series lookup, it logs and returns Nothing on failure.
    ''' </summary>
    Public Shared Function GetInvitationListByGuid(ByVal HostFramework As ActFramework, ByVal ActivityID As Guid) As ActivityList

        Try
            Dim cDesc As ActivityFieldDescriptor
            Dim cSortCriteria As ActivitySortCriteria
            ' Same wide range as GetActivitySeriesListByGuid, so only the filters below select the
            ' rows.
            Dim sStartDate As Date = New Date(1753, 1, 1, 0, 0, 0)
            Dim sEndDate As Date = New Date(9999, 1, 1, 23, 59, 59)

            cDesc = New ActivityFieldDescriptor(ActivityField.SortDate)
            cSortCriteria = New ActivitySortCriteria(cDesc, System.ComponentModel.ListSortDirection.Ascending)
            Dim alFilters As New ArrayList()
            Dim cIDList() As Guid = {ActivityID}

            Dim cFilter As ActivityInFilterCriteria
            cFilter = New ActivityInFilterCriteria(New ActivityFieldDescriptor( _
                     ActivityField.ActivityId), _
                     CType(cIDList, Array))
            alFilters.Add(cFilter)

            Dim cFilterClearedFlag As ActivityComparisonFilterCriteria
            ' IsCleared is compared with 0, so only activities that are not cleared pass this
            ' filter.
            cFilterClearedFlag = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCleared), ComparisonFilterCriteria.Operation.EqualTo, 0)
            alFilters.Add(cFilterClearedFlag)

            Dim cFilter2 As ActivityComparisonFilterCriteria
            ' Activities whose invitation status is Unconfirmed are excluded, and every other
            ' status passes.
            cFilter2 = New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.InvitationStatus), ComparisonFilterCriteria.Operation.DoesNotEqual, ActivityInvitationStatus.Unconfirmed)
            alFilters.Add(cFilter2)

            Dim ResultFilters(alFilters.Count - 1) As IActivityFilterCriteria
            alFilters.CopyTo(ResultFilters)

            Dim cList As ActivityList = HostFramework.Activities.GetTaskListItems(cSortCriteria, ResultFilters, sStartDate, sEndDate, FirstInstanceRestriction.FirstInstanceOnly, False)
            Return cList

        Catch ex As Exception
            LogError.Write(ex, "GetInvitationListByGuid")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns one grid column's value for a contact into text. The source is chosen by the column's
    ''' Tag and, for FLD_CUSTOM, by its upper-cased DataMember. Multiple values are joined with
    ''' commas, so a contact in groups Sales and West gives "Sales,West". Tags and members with no
    ''' code here (WEB_SERVICE, "ACTIVITY ", ACTIVITIES) return an empty string, while a caught
    ''' exception returns Nothing after logging.
    ''' </summary>
    Public Shared Function GetDataStringFromField(ByVal HostFramework As ActFramework, ByRef cContact As Act.Framework.Contacts.Contact, ByRef cColumn As Janus.Windows.GridEX.GridEXColumn, ByRef cRowSchedule As DataRow) As String

        Dim dDataString As String
        dDataString = String.Empty
        Try

            ' Tag is compared as an Object under Option Strict Off. The "ACTIVITY " case includes
            ' its trailing space and matches only a Tag with that exact text.
            Select Case cColumn.Tag
                Case "FLD_CUSTOM"
                    Select Case cColumn.DataMember.ToUpper
                        Case "GROUPS"
                            For Each cGroup As Act.Framework.Groups.Group In HostFramework.Groups.GetGroupsByStaticContact(cContact, Nothing)
                                dDataString &= IIf(dDataString = String.Empty, "", ",") & cGroup.Name
                            Next
                        Case "COMPANIES"
                            For Each cCompany As Act.Framework.Companies.Company In HostFramework.Companies.GetCompaniesByStaticContact(cContact, Nothing)
                                dDataString &= IIf(dDataString = String.Empty, "", ",") & cCompany.Name
                            Next
                        ' VB cases do not fall through, so ACTIVITIES produces an empty string
                        ' instead of running the HISTORIES code.
                        Case "ACTIVITIES"
                        Case "HISTORIES"
                            ' The counter stops the loop after three histories, so at most three
                            ' Regarding values are joined; notes below use the same cap.
                            Dim i As Integer = 0
                            For Each cHistory As History In HostFramework.Histories.GetHistories(Nothing, cContact)
                                dDataString &= IIf(dDataString = String.Empty, "", ",") & cHistory.Regarding
                                i += 1
                                If i = 3 Then Exit For
                            Next

                        Case "NOTES"
                            Dim i As Integer = 0
                            For Each cNote As Note In HostFramework.Notes.GetNotes(Nothing, cContact)
                                dDataString &= IIf(dDataString = String.Empty, "", ",") & cNote.NoteText
                                i += 1
                                If i = 3 Then Exit For

                            Next
                    End Select
                Case "WEB_SERVICE"
                Case "TBL_CONTACT"
                    ' The column's DataMember is used as a field display name. If no descriptor
                    ' matches, nothing is appended and the result stays empty.
                    Dim FieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, cColumn.DataMember)
                    If Not FieldDescriptor Is Nothing Then
                        ' A null field value appends an empty string, and on this first append the
                        ' result stays empty, so the caller skips the cell.
                        If FieldDescriptor.GetValue(cContact) Is Nothing Then
                            dDataString &= IIf(dDataString = String.Empty, "", ",") & ""
                        Else
                            dDataString &= IIf(dDataString = String.Empty, "", ",") & FieldDescriptor.GetValue(cContact).ToString
                        End If
                    End If
                Case "ACTIVITY "


            End Select


            Return dDataString
        Catch ex As Exception
            LogError.Write(ex, "GetDataStringFromField")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Merges contact-derived text into one activity row for each matching grid column. Text from
    ''' each contact in ActivityContacts is appended to the cell with " ; " between contacts, so two
    ''' contacts whose Groups give "A,B" and "C" produce "A,B ; C". Declared without a return type,
    ''' it always returns Nothing; its effect is the change to cDataRow.
    ''' </summary>
    Friend Shared Function PopulateDataRowFromActivityContacts(ByVal HostFramework As ActFramework, ByRef cDataRow As DataRow, ByVal cActivity As Activity, ByRef mGridex As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String)
        Try
            Dim lIsVisible As Boolean = True
            ' A private activity is filled only when the logged user is its organizer; otherwise
            ' the row is left unchanged.
            If cActivity.IsPrivate Then
                If Not cActivity.IsLoggedUserOrganizer Then lIsVisible = False
            End If
            If lIsVisible Then
                Dim dDataString As String = String.Empty
                For Each cContact As ActivityContact In cActivity.ActivityContacts
                    ' Each activity contact key is resolved to a full Contact from the list that
                    ' GetCurrentContacts builds for this activity's contacts.
                    Dim rContact As Contact = GetContactFromActivitesContactList(HostFramework, cContact.Key.ToString, GetCurrentContacts(HostFramework, cActivity.ActivityContacts, False))
                    For Each cColumn As Janus.Windows.GridEX.GridEXColumn In mGridex.RootTable.Columns
                        ' Columns tagged "ACTIVITY " are skipped, so only contact-derived columns
                        ' are filled here.
                        If cColumn.Tag <> "ACTIVITY " Then
                            ' IndexOf is a substring test on sDataMembers, so a DataMember
                            ' contained inside another listed name also passes.
                            If sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
                                dDataString = GetDataStringFromField(HostFramework, rContact, cColumn, cDataRow)
                                ' An empty result adds nothing to the cell. Nothing from a logged
                                ' failure in GetDataStringFromField also adds nothing, because VB
                                ' string comparison treats Nothing as equal to an empty string.
                                If dDataString <> String.Empty Then
                                    ' A failure writing one cell, such as a DataMember missing
                                    ' from the row's table, is ignored and the loops continue.
                                    Try
                                        ' The first value goes into a DBNull cell, and later
                                        ' values from other contacts are appended after the " ; "
                                        ' separator.
                                        If cDataRow(cColumn.DataMember) Is DBNull.Value Then
                                            cDataRow(cColumn.DataMember) = dDataString
                                        Else
                                            cDataRow(cColumn.DataMember) += " ; " & dDataString
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateDataRowFromActivityContacts")
        End Try


        Return Nothing
    End Function

#End Region

#Region "Private Methods"


#End Region

End Class
