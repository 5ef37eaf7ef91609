' Prints and previews calendar data for the calendar user control: it merges selected schedule
' appointments that hold activities into document templates, previews the timeline and the
' schedule, and previews the task grid. OpenDialogPrint walks the selected appointments and, for
' each activity, builds a task data row plus the related project, extended-activity, contact,
' company and group objects, then shows a modal print dialog for it. SchedulePrintPreview names
' the print document from the schedule's applied filter and only then calls
' PrintPreviewLoadPreferences, because that method reads the document name as the fallback for the
' centre header. Fonts, header and footer texts and shading all come from the PreferencesCVP
' store, keyed by strings such as "Schedule.PrintDayFont.Size". The shared preview methods take
' the control instance as a parameter and reach its members through it.
Imports System.Data
Imports System.Data.OleDb

Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views.usrViewCalendar
Imports Gallanex.UI.Designer
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Nullable
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Act.Framework
Imports Act.Framework.Security
Imports Act.Framework.Views
Imports Act.Framework.Activities
Imports Act.Framework.Search
Imports Act.Framework.Contacts
Imports Act.Framework.Preferences

Imports Janus
Imports Janus.Windows
Imports Janus.Windows.Common
Imports Janus.ComponentModel.DataSourceFieldMapping
Imports Janus.Windows.Ribbon
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX

Imports DevExpress.XtraEditors


Imports Google.GData
Imports Google.GData.Client
Imports Google.GData.Extensions
Imports Google.GData.Calendar

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "PARTIALS UsrViewCalendar"
#Region "VARIABLES UsrViewCalendar"

#Region "HOST VARIABLES"

#End Region

#Region "LOCAL VARIABLES"
#End Region

#End Region

#Region "PRINT - DocEngine"
    ''' <summary>
    ''' Opens the dialog to select the document and prints 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Integer)
        ' The current cursor is captured before anything changes so that both the normal path and
        ' the Catch block can put it back.
        Dim cCursor As Cursor = Cursor.Current
        Try

            ' With nothing selected the user only gets a message; no progress bar is created and
            ' the cursor is never changed.
            If Schedule1.SelectedAppointments.Count = 0 Then
                MessageBox.Show("Please select an appointment from the shedule to merge into the template.", "Gallanex.UI.Impact.Calendar.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' When no entity manager exists for the extended activity table, the user is
                ' offered to enable project tracking. Whatever the answer, execution still falls
                ' through to the merge loop below.
                If CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Then
                    If MessageBox.Show("Project tracking is not enabled in this database. Please enable project tracking before creating documents" & vbCr & vbCr & vbCr & "Enabled project tracking now?", "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' Preferences are written only when the extended custom tables report as
                        ' installed. Each key is prefixed with the current database name.
                        If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, Preferences, AvailViewsDataTable, True, True) Then
                            'preference setting activity tracking
                            Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch", "TRUE")
                            'preference setting activity tracking custom table
                            Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable", "PROJECTS")
                            'preference setting activity tracking field
                            Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.ProjectName.Field", "Project Name")
                            ' The modules data table is reloaded after the three preference keys
                            ' are written, so AvailViewsDataTable reflects the new tracking
                            ' settings.
                            AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
                        End If
                    End If
                End If
                'progress bar
                If Schedule1.SelectedAppointments.Count > 5 Then
                    ' A progress form is shown only when more than five appointments are selected.
                    ' For example, six selected gives a form whose bar maximum is 6, while five or
                    ' fewer run without one.
                    oProgressBar = New Gallanex.Common.Utilities.frmProgressBar()
                    With oProgressBar
                        .Text = "Gallanex.UI.Impact.Calendar.v5: Merging"
                        .Visible = True
                        .ProgressBar1.Value = 0
                        ' The maximum is the number of selected appointments, and the loop
                        ' performs one step per appointment.
                        .ProgressBar1.Maximum = Schedule1.SelectedAppointments.Count
                        .Show()
                        .Refresh()
                    End With
                End If

                'setting cursor to wait
                Cursor.Current = Cursors.WaitCursor
                ' Cnt and i are passed to each dialog as the total count and the 1-based position.
                ' Because i counts every selected appointment, including skipped contacts, Google
                ' entries and custom entities, an activity that follows one skipped contact is
                ' reported as 2 of 2.
                Dim Cnt As Integer = Schedule1.SelectedAppointments.Count
                Dim i As Integer = 0

                For Each oScheduleAppt As ScheduleAppointment In Schedule1.SelectedAppointments

                    ' The counter advances before any type test, so the position still moves
                    ' forward for appointments that are not merged.
                    i = i + 1

                    If oProgressBar IsNot Nothing Then
                        ' Visible is checked as well as the reference because oProgressBar is a
                        ' field that can still hold a form that is no longer shown.
                        If oProgressBar.Visible = True Then oProgressBar.ProgressBar1.PerformStep()
                    End If

                    ' Only appointments whose Tag is none of a contact, a Google Calendar
                    ' EventEntry or a custom sub-entity reach the merge. In the Else branch the
                    ' Tag is converted to Activity, so a Tag of any other type throws and ends the
                    ' whole loop through the Catch block.
                    If TypeOf (oScheduleAppt.Tag) Is Contact Then
                        'noting to do

                    ElseIf TypeOf (oScheduleAppt.Tag) Is EventEntry Then
                        'noting to do

                    ElseIf TypeOf (oScheduleAppt.Tag) Is Gallanex.Common.Classes.CustomSubEntityGallanex Then
                        'noting to do

                    Else
                        'Activity
                        Dim oActivity As Activity = oScheduleAppt.Tag
                        ' The extended entity attached to the activity is fetched or set up
                        ' through the extended and relation entity managers, and it is handed to
                        ' both the row builder and the dialog.
                        Dim oGallanexExtendedActivity As Gallanex.Common.Classes.CustomSubEntityGallanex = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, oActivity, EntityManagerExtended, EntityManagerRelation)
                        Dim oGallanexExtendedProject As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
                        'Project
                        If Not (EntityManagerProject Is Nothing) Then
                            ' The project lookup runs only when a project entity manager exists;
                            ' otherwise Nothing is passed on as the project to both the row
                            ' builder and the dialog.
                            oGallanexExtendedProject = Gallanex.Common.Classes.CustomSubEntityRelations.getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, oActivity.ActivityId, EntityManagerProject)
                        End If
                        ' These two stay Nothing and are passed to the dialog as they are, so no
                        ' project sub-entity list is supplied from this view.
                        Dim oProjectEntities As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Nothing
                        Dim oProjectEntitiesSubManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Nothing

                        'SyncTasksTableWithGridEx
                        Gallanex.Common.Classes.Activities.SyncTasksTableWithGridEx(HostFramework, usrGridExSchedule.GridEXTasks, oDSTasks, GetDataMembersColorRule())
                        'SyncContactsTableWithGridEx 
                        Gallanex.Common.Classes.Activities.SyncContactsTableWithGridEx(HostFramework, usrGridExSchedule.GridEXTasks, oDSTasks, GetDataMembersColorRule())
                        ' The hour format defaults to 0. A missing preference keeps 0, and a value
                        ' that cannot be converted, such as "abc", is swallowed by the empty Catch
                        ' and also leaves 0; "1" gives 1.
                        Dim intDateFormatTL As Integer = 0
                        If PreferencesCVP.GetValue("Calendar.HourFormat") <> String.Empty Then
                            Try
                                intDateFormatTL = Convert.ToInt32(PreferencesCVP.GetValue("Calendar.HourFormat"))
                            Catch ex As Exception
                            End Try
                        End If

                        ' NewRow gives a row with the Tasks table schema without adding it to the
                        ' table. The row is filled by PopulateActivityRowGridEx and used only as
                        ' the dialog's data source, so the grid's table is not changed. The two
                        ' Sync calls above run first for every activity, so the Tasks table and
                        ' its columns match the grid before this row is created.
                        Dim oDataRow As DataRow = oDSTasks.Tables("Tasks").NewRow()
                        Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, oDataRow, oActivity, False, usrGridExSchedule.GridEXTasks, String.Empty, True, oGallanexExtendedProject, EntityManagerProject, oGallanexExtendedActivity, EntityManagerExtended, RTFTextBox, intDateFormatTL, False, False)

                        Dim PrimaryContact As Act.Framework.Contacts.Contact = Nothing
                        Dim PrimaryCompany As Act.Framework.Companies.Company = Nothing
                        Dim PrimaryGroup As Act.Framework.Groups.Group = Nothing

                        'Phase Activity
                        Dim activityCompanys As Act.Framework.Companies.CompanyList = oActivity.GetCompanies
                        Dim activityGroups As Act.Framework.Groups.GroupList = oActivity.GetGroups
                        ' The first contact on the activity, if any, becomes the primary contact
                        ' for the merge.
                        If oActivity.ActivityContacts.Count > 0 Then
                            ' Only the first entry in ActivityContacts is used, and it is looked
                            ' up by its key string; an activity with no contacts passes Nothing.
                            PrimaryContact = Gallanex.Common.Classes.Activities.GetCurrentContact(HostApplication, HostFramework, oActivity.ActivityContacts(0).Key.ToString, False)
                        End If
                        If activityCompanys.Count > 0 Then
                            ' The first company and the first group linked to the activity become
                            ' the primary ones for the merge; empty lists leave Nothing.
                            PrimaryCompany = activityCompanys(0)
                        End If
                        If activityGroups.Count > 0 Then
                            PrimaryGroup = activityGroups(0)
                        End If

                        ' A new modal dialog is built for each activity, so three selected
                        ' activities show three dialogs one after another. Cnt and i let the
                        ' dialog know its place in the batch, and the form is disposed as soon as
                        ' it closes.
                        Dim objForm = New Gallanex.Common.DocEngine.frmDialogPrintEntity(HostApplication, HostFramework, EntityViewMode, EntityTabMode, ACTData.ACTTableName.Activity, String.Empty, oDataRow, oGallanexExtendedActivity, EntityManagerExtended, oGallanexExtendedProject, EntityManagerProject, oProjectEntities, oProjectEntitiesSubManager, oActivity, Nothing, PrimaryContact, PrimaryCompany, PrimaryGroup, Preferences, PreferencesEntityExtended, CreateTypeDefault, Cnt, i)
                        objForm.ShowDialog()
                        objForm.Dispose()
                    End If

                Next

                ' The progress form is closed once after the loop, not per appointment.
                If oProgressBar IsNot Nothing Then
                    oProgressBar.Close()
                End If

                ' The cursor is restored here only on the normal path; the Catch block does the
                ' same when an exception cuts the loop short.
                Cursor.Current = cCursor
            End If
        Catch ex As Exception
            ' Any exception stops the loop, so the remaining selected activities are not merged.
            ' The progress bar is closed and the cursor restored.
            If oProgressBar IsNot Nothing Then
                oProgressBar.Close()
            End If
            Cursor.Current = cCursor
            LogError.Write(ex, "MergeDocument")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the dialog to select the document and prints 
    ''' </summary>
    ''' <param name="UsrViewCalendar"></param>
    ''' <remarks></remarks>
    Public Shared Sub TimelinePrintPreview(ByVal UsrViewCalendar As usrViewCalendar)
        ' A new timeline print document is created on each call and named after the current
        ' database before the preview is opened.
        Dim SchedulePrintDocument1 As New Janus.Windows.TimeLine.TimeLinePrintDocument
        Try
            SchedulePrintDocument1.DocumentName = UsrViewCalendar.HostFramework.CurrentDatabase
            ' The shared timeline helper shows the preview with the control's preferences, and the
            ' calendar is refreshed afterwards.
            Gallanex.Common.GridEx.TimeLineFunctions.PrintPreview(UsrViewCalendar.HostApplication, UsrViewCalendar.Timeline.TimeLineControl, SchedulePrintDocument1, UsrViewCalendar.PreferencesCVP, UsrViewCalendar.HostFramework.CurrentDatabase)
            UsrViewCalendar.RefreshCalendar()

        Catch exTL As Exception
            ' Printer RPC failures are recognised by comparing the exact exception message text.
            ' They get a user-facing hint, while every other error is only logged.
            If exTL.Message = "The RPC server is unavailable" Then
                MessageBox.Show("Windows can not access your selected printer." & vbCrLf & "Try one or more of the following:" & vbCrLf & "*Check the printer by printing a test page from Windows." & vbCrLf & "*Make sure the printer is turned on and online" & vbCrLf & "*Make sure you have access to the shared printer on the network.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                LogError.Write(exTL, "TimelinePrintPreview")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Opens the dialog to select the document and prints 
    ''' </summary>
    ''' <param name="UsrViewCalendar"></param>
    ''' <remarks></remarks>
    Public Shared Sub SchedulePrintPreview(ByVal UsrViewCalendar As usrViewCalendar)
        ' The document name built below becomes the centre header when no centre-header preference
        ' is set, through PrintPreviewLoadPreferences.
        Dim SchedulePrintDocument As New Janus.Windows.Schedule.SchedulePrintDocument
        Try
            ' Without an applied filter the document is named after the current database.
            If UsrViewCalendar.Schedule1.FilterConditionApplied IsNot Nothing Then
                Dim DocumentName As String = String.Empty
                ' For a "STATIC" filter the field key chooses a label. For example, key
                ' "Companies" with Value1 "North" gives "Company: North"; any other key leaves the
                ' name empty before the clause below is appended.
                If UsrViewCalendar.Schedule1.FilterConditionApplied.Value2 = "STATIC" Then
                    Select Case UsrViewCalendar.Schedule1.FilterConditionApplied.Field.Key
                        Case "ScheduledWith"
                            DocumentName = "Contact: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
                        Case "Companies"
                            DocumentName = "Company: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
                        Case "Groups"
                            DocumentName = "Group: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
                    End Select
                    ' Exactly one nested condition adds a clause built from its field key,
                    ' operator name and value, for example "Company: North AND Filter: (Status
                    ' <operator> Open)"; zero or several nested conditions add nothing.
                    If UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions.Count = 1 Then
                        Dim oExtendedFieldValue As String = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).Value1.ToString
                        Dim oExtendedFieldOperator As String = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).ConditionOperator.ToString
                        Dim oExtendedFieldName As String = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).Field.Key
                        DocumentName = DocumentName & " AND Filter: (" & oExtendedFieldName & " " & oExtendedFieldOperator & " " & oExtendedFieldValue & ")"
                    End If
                Else
                    ' A filter that is not "STATIC" is named by its own Key.
                    DocumentName = "Filter: " & UsrViewCalendar.Schedule1.FilterConditionApplied.Key
                End If
                SchedulePrintDocument.DocumentName = DocumentName
            Else
                SchedulePrintDocument.DocumentName = UsrViewCalendar.HostFramework.CurrentDatabase
            End If
        Catch ex As Exception
            ' A failure while building the name is only logged, and the preview below still runs
            ' with whatever name was set.
            LogError.Write(ex, "SchedulePrintPreview:DocumentName")
        End Try


        Try
            ' Preferences are loaded after naming, because a blank centre-header preference falls
            ' back to SchedulePrintDocument.DocumentName.
            UsrViewCalendar.PrintPreviewLoadPreferences(SchedulePrintDocument)
            Try
                ' The gradient is skipped only when the preference is exactly "FALSE"; an empty or
                ' missing value applies it. The colours are set on the live Schedule1 and
                ' ScheduleDayView styles, so they persist after the preview.
                If UsrViewCalendar.PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then

                Else
                    UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackColor = Color.White
                    UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackColorGradient = Color.FromArgb(190, 209, 234)
                    UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.ForwardDiagonal
                    UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackColor = Color.White
                    UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackColorGradient = Color.FromArgb(190, 209, 234)
                    UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.ForwardDiagonal
                End If

                ' Errors in the gradient or in the preview are caught and logged here, tagged as
                ' coming from the schedule print helper.
                Gallanex.Common.GridEx.ScheduleFunctions.PrintPreview(UsrViewCalendar.HostApplication, UsrViewCalendar.Schedule1, SchedulePrintDocument, UsrViewCalendar.PreferencesCVP, UsrViewCalendar.HostFramework.CurrentDatabase)
                UsrViewCalendar.RefreshCalendar()
            Catch ex As Exception
                LogError.Write(ex, "ScheduleFunctions:PrintPreview")
            End Try
        Catch ex As Exception
            If ex.Message = "The RPC server is unavailable" Then
                MessageBox.Show("Windows can not access your selected printer." & vbCrLf & "Try one or more of the following:" & vbCrLf & "*Check the printer by printing a test page from Windows." & vbCrLf & "*Make sure the printer is turned on and online" & vbCrLf & "*Make sure you have access to the shared printer on the network.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                LogError.Write(ex, "SchedulePrintPreview")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens the dialog to select the document and prints
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintPreviewLoadPreferences(ByVal SchedulePrintDocument As SchedulePrintDocument)
        Try
            Try
                ' Each font is built only when its Size preference is not empty. The style is the
                ' sum of flag values, for example Bold "TRUE" plus Underline "TRUE" gives Bold +
                ' Underline with Italic adding Regular, which is zero. A Size that cannot be
                ' converted to Single throws into the empty Catch below, which skips every font
                ' after it but still lets the header and footer texts be set.
                If PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then
                    SchedulePrintDocument.DayFont = New Font(PreferencesCVP.GetValue("Schedule.PrintDayFont.Name"), _
                                                             CType(PreferencesCVP.GetValue("Schedule.PrintDayFont.Size"), Single), _
                                                             CType(IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                             FontStyle), GraphicsUnit.Point)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then
                    SchedulePrintDocument.WeekFont = New Font(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name"), _
                                                             CType(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size"), Single), _
                                                             CType(IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                             FontStyle), GraphicsUnit.Point)

                End If

                If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then
                    SchedulePrintDocument.MonthFont = New Font(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name"), _
                                                             CType(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size"), Single), _
                                                             CType(IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                             FontStyle), GraphicsUnit.Point)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size") <> String.Empty Then
                    SchedulePrintDocument.HeaderFont = New Font(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Name"), _
                                                             CType(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size"), Single), _
                                                             CType(IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                             FontStyle), GraphicsUnit.Point)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size") <> String.Empty Then
                    SchedulePrintDocument.FooterFont = New Font(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Name"), _
                                                             CType(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size"), Single), _
                                                             CType(IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                             FontStyle), GraphicsUnit.Point)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size") <> String.Empty Then
                    SchedulePrintDocument.DateHeadingsFont = New Font(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Name"), _
                                                             CType(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size"), Single), _
                                                             CType(IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                                                IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                                             FontStyle), GraphicsUnit.Point)
                End If
            Catch ex As Exception

            End Try


            ' Header and footer texts are copied straight from their preferences, and an empty
            ' value leaves that slot empty.
            SchedulePrintDocument.HeaderLeft = PreferencesCVP.GetValue("Schedule.PrintLeftHeader")
            SchedulePrintDocument.HeaderCenter = PreferencesCVP.GetValue("Schedule.PrintCenterHeader")
            ' A blank centre header falls back to the document name assigned earlier by
            ' SchedulePrintPreview.
            If SchedulePrintDocument.HeaderCenter = String.Empty Then
                SchedulePrintDocument.HeaderCenter = SchedulePrintDocument.DocumentName
            End If
            SchedulePrintDocument.HeaderRight = PreferencesCVP.GetValue("Schedule.PrintRightHeader")
            SchedulePrintDocument.FooterLeft = PreferencesCVP.GetValue("Schedule.PrintLeftFooter")
            SchedulePrintDocument.FooterCenter = PreferencesCVP.GetValue("Schedule.PrintCenterFooter")
            SchedulePrintDocument.FooterRight = PreferencesCVP.GetValue("Schedule.PrintRightFooter")
            ' Only the exact string "TRUE" turns each of these flags on; any other value,
            ' including empty, gives False.
            SchedulePrintDocument.GrayShading = IIf(PreferencesCVP.GetValue("Schedule.PrintUsingColor") = "TRUE", True, False)
            SchedulePrintDocument.ShowDateHeader = IIf(PreferencesCVP.GetValue("Schedule.PrintHeader") = "TRUE", True, False)
            ' Schedule1 is always the source being printed, and the layout settings below are
            ' fixed rather than taken from preferences.
            SchedulePrintDocument.Schedule = Schedule1

            SchedulePrintDocument.DayViewPrintMode = DayViewPrintMode.Month
            SchedulePrintDocument.LayoutPages = LayoutPages.Flow
            ' System.Drawing.Printing margins are in hundredths of an inch, so 50 on each side is
            ' half an inch.
            SchedulePrintDocument.DefaultPageSettings.Margins = New Printing.Margins(50, 50, 50, 50)

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferencesPrint")
        End Try
    End Sub

    Private Sub GridExPrintPreview(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The task grid is previewed through the shared GridEx helper with the same
            ' preferences store and database name, and any error is only logged.
            Gallanex.Common.GridEx.GridExFunctions.PrintPreview(HostApplication, GridExTaskList, PreferencesCVP, HostFramework.CurrentDatabase)
        Catch ex As Exception
            LogError.Write(ex, "GridExPrintPreview")
        End Try
    End Sub
#End Region

#Region "EVENT DELEGATES"
    Private Sub CustomActivityAdded(ByVal activityType As Act.Framework.Activities.ActivityType)

    End Sub

    Private Sub CustomActivityChanged(ByVal activityType As Act.Framework.Activities.ActivityType, ByVal origName As String)

    End Sub

    Private Sub CustomActivityRemoved(ByVal activityType As Act.Framework.Activities.ActivityType)

    End Sub

    Private Sub ActivityPriorityUpdated()

    End Sub
#End Region
#End Region

End Class
