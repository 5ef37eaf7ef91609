' Prints and merges from the calendar view. OpenDialogPrint goes through the selected schedule
' appointments and skips contacts and custom sub-entities. For each remaining activity it builds a
' detached Tasks row and gathers the linked project, extended entity, contact, company and group,
' then opens a modal print or label dialog for that activity. SchedulePrintPreview and
' TimelinePrintPreview are shared entry points that take the control instance, name the print
' document and pass it to library preview helpers. The schedule path must set DocumentName before
' PrintPreviewLoadPreferences runs, because the centre header falls back to that name.
' GridExPrintPreview has an event-handler signature and previews the task grid.
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.Framework.Contacts

Imports Janus.Windows.Schedule
Imports Gallanex.Common.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo

Imports System.Drawing.Printing
Imports Gallanex.Common.DocEngine
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Dashboards
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Code Region: Component "

#End Region

#Region " Implements SDI Form IView "

#End Region

#Region "  Dataset, Tables "

#End Region

#Region "  Calendar Views "

#End Region

#Region " Code Region: Print "


    ''' <summary>
    ''' CreateTypeDefault is passed through unchanged to each dialog. Each dialog also gets the
    ''' total selection count and the appointment's 1-based position in the selection, so the third
    ''' of seven selected appointments opens with countActivities 3 and numActivities 7.
    ''' </summary>
    Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Integer)
        ' Declared outside the Try so the Catch can restore it. It stays Nothing if an exception
        ' is raised before the cursor is saved, which is why the Catch checks for Nothing.
        Dim oCursor As Cursor

        Try
            ' With nothing selected the method shows a message and returns before it creates a
            ' progress form or changes the cursor.
            If Me.Schedule1.SelectedAppointments.Count = 0 Then
                MessageBox.Show("Please select an appointment from the shedule to merge into the template.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            Else

                ' When the extended activity entity manager is missing, the user is offered to
                ' enable project tracking, with No as the default button. The merge continues
                ' whichever answer is given.
                If CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY) Is Nothing Then
                    If MessageBox.Show("Project tracking is not enabled in this database. Please enable project tracking before creating documents" & vbCr & vbCr & vbCr & "Enabled project tracking now?", "I-Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        ' Preferences are written only if the extended tables report as
                        ' installed. The switch, table and field keys are stored per current
                        ' database.
                        If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, Me.Preferences, Me.AvailViewsDataTable, True, True) Then
                            Me.Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch", "TRUE")
                            Me.Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable", "PROJECTS")
                            Me.Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.ProjectName.Field", "Project Name")
                            ' The modules table is reloaded only after the three per-database keys
                            ' are written, so it is built from the new tracking settings.
                            Me.AvailViewsDataTable = Me.Preferences.LoadModulesDataSet(Me.HostFramework)
                        End If
                    End If
                End If

                'Show Progressbar if needed
                If Me.Schedule1.SelectedAppointments.Count > 5 Then
                    ' The progress form is shown only when more than five appointments are
                    ' selected. For example, 6 selected gives a Maximum of 6, and the form is
                    ' stepped once per appointment, skipped ones included.
                    Me.oProgressBar = New frmProgressBar()
                    Me.oProgressBar.Text = "I-Calendar: Merging"
                    Me.oProgressBar.Visible = True
                    Me.oProgressBar.ProgressBar1.Value = 0
                    Me.oProgressBar.ProgressBar1.Maximum = Me.Schedule1.SelectedAppointments.Count
                    Me.oProgressBar.Show()
                    Me.oProgressBar.Refresh()
                End If

                'Save current cursor
                oCursor = Cursor.Current
                'Set cursor as wait cursor
                Cursor.Current = Cursors.WaitCursor

                'Count the selected appointments
                Dim numActivities As Integer = Me.Schedule1.SelectedAppointments.Count
                ' Counts every appointment visited, including skipped contacts and custom
                ' entities. It is therefore the position in the selection, not among activities.
                Dim countActivities As Integer = 0

                For Each ScheduleAppointment As ScheduleAppointment In Me.Schedule1.SelectedAppointments
                    countActivities += 1
                    If Not Me.oProgressBar Is Nothing Then
                        If Me.oProgressBar.Visible = True Then
                            Me.oProgressBar.ProgressBar1.PerformStep()
                        End If
                    End If

                    ' Contacts and custom sub-entities are skipped. Any other Tag is cast to
                    ' Activity, so a Tag of another type throws and ends the whole loop in the
                    ' outer Catch.
                    If TypeOf ScheduleAppointment.Tag Is Contact Then
                        Continue For
                    ElseIf TypeOf ScheduleAppointment.Tag Is CustomSubEntityGallanex Then
                        Continue For

                    Else
                        'Activity
                        Dim oActivity As Activity = CType(ScheduleAppointment.Tag, Activity)

                        'Look for extended entity attached to activity
                        Dim oCustomSubEntityExtended As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, oActivity, EntityManagerExtended, EntityManagerRelation)

                        'Look for project attached to activity
                        Dim oCustomSubEntityProjectAttachedTo As CustomSubEntityGallanex = Nothing
                        ' The project lookup runs only when a project entity manager exists.
                        ' Otherwise Nothing is passed to the row builder and to the dialog.
                        If Not Me.EntityManagerProject Is Nothing Then
                            oCustomSubEntityProjectAttachedTo = CustomSubEntityRelations.getProjectActitityIsAttachedTo(Me.HostFramework, Me.EntityDataMode, oActivity.ActivityId, Me.EntityManagerProject)
                        End If

                        ' Both stay Nothing and are passed to the dialog as Nothing.
                        Dim oCustomEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                        Dim oCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                        ' The tasks and contacts tables are synced with the grid for each
                        ' activity, before the row is created from the Tasks table. This way
                        ' NewRow takes the table's current columns.
                        Gallanex.Common.Classes.Activities.SyncTasksTableWithGridEx(Me.HostFramework, Me.usrGridExSchedule.GridEXTasks, Me.oDSTasks, Me.GetDataMembersColorRule())
                        Gallanex.Common.Classes.Activities.SyncContactsTableWithGridEx(Me.HostFramework, Me.usrGridExSchedule.GridEXTasks, Me.oDSTasks, Me.GetDataMembersColorRule())

                        ' HourFormat defaults to 0. A stored "24" gives 24, while a non-numeric
                        ' value is swallowed by the empty Catch and leaves 0.
                        Dim HourFormat As Integer = 0
                        If Me.PreferencesCVP.GetValue("Calendar.HourFormat") <> String.Empty Then
                            Try
                                HourFormat = Convert.ToInt32(Me.PreferencesCVP.GetValue("Calendar.HourFormat"))
                            Catch ex As Exception
                            End Try
                        End If

                        'Setup oRow
                        Dim oRow As DataRow = Me.oDSTasks.Tables("Tasks").NewRow
                        ' The row comes from NewRow and is never added to the Tasks table. It
                        ' reaches the dialog as a detached row filled by
                        ' PopulateActivityRowGridEx.
                        Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(Me.HostApplication, Me.HostFramework, oRow, oActivity, False, Me.usrGridExSchedule.GridEXTasks, String.Empty, True, oCustomSubEntityProjectAttachedTo, Me.EntityManagerProject, oCustomSubEntityExtended, Me.EntityManagerExtended, Me.RTFTextBox, HourFormat, False, False)

                        ' The first company and group are used when present, otherwise
                        ' Nothing. The contact is the first entry in ActivityContacts when
                        ' present, otherwise Nothing.
                        Dim oContact As Contact = Nothing
                        Dim oCompany As Act.Framework.Companies.Company = Nothing
                        Dim oGroup As Act.Framework.Groups.Group = Nothing

                        ' Only the first company and the first group are used further down, and
                        ' each stays Nothing when its list is empty.
                        Dim oCompanyList As Act.Framework.Companies.CompanyList = oActivity.GetCompanies()
                        Dim oGroupList As Act.Framework.Groups.GroupList = oActivity.GetGroups()

                        'Contacts
                        If oActivity.ActivityContacts.Count > 0 Then
                            ' The contact is looked up by the key of the first ActivityContacts
                            ' entry. Any further contacts on the activity are not passed to the
                            ' dialog.
                            oContact = Gallanex.Common.Classes.Activities.GetCurrentContact(Me.HostApplication, Me.HostFramework, oActivity.ActivityContacts(0).Key.ToString, False)
                        End If

                        If oCompanyList.Count > 0 Then
                            oCompany = oCompanyList.Item(0)
                        End If

                        If oGroupList.Count > 0 Then
                            oGroup = oGroupList.Item(0)
                        End If

                        'Show Dialog: Print/Label Manager 
                        Dim oDialogPrintEntity As New frmDialogPrintEntity( _
                            Me.HostApplication, Me.HostFramework, _
                            Me.EntityViewMode, _
                            Me.EntityTabMode, _
                            ACTData.ACTTableName.Activity, _
                            String.Empty, _
                            oRow, _
                            oCustomSubEntityExtended, _
                            Me.EntityManagerExtended, _
                            oCustomSubEntityProjectAttachedTo, _
                            Me.EntityManagerProject, _
                            oCustomEntityList, _
                            oCustomEntityManager, _
                            oActivity, _
                            Nothing, _
                            oContact, oCompany, oGroup, _
                            Me.Preferences, Me.PreferencesEntityExtended, _
                            CreateTypeDefault, numActivities, countActivities)
                        ' ShowDialog blocks, so dialogs open one at a time in selection order, and
                        ' the next appointment is processed only after the user closes this one.
                        ' Dispose then releases the form.
                        oDialogPrintEntity.ShowDialog()
                        oDialogPrintEntity.Dispose()

                    End If

                Next

                ' The progress form is closed when the loop finishes. On an exception,
                ' the outer catch closes it, restores the cursor and logs.
                If Not Me.oProgressBar Is Nothing Then
                    ' Closed on normal completion only if a progress form was created earlier.
                    Me.oProgressBar.Close()
                End If

                'Set old cursor
                Cursor.Current = oCursor
            End If

        Catch ex As Exception
            If Not Me.oProgressBar Is Nothing Then
                Me.oProgressBar.Close()
            End If
            ' The cursor is restored only when it was saved before the failure.
            If Not oCursor Is Nothing Then
                Cursor.Current = oCursor
            End If
            ' Failures are logged under the "MergeDocument" tag. The loop stops at the first
            ' failing appointment.
            LogError.Write(ex, "MergeDocument")
        End Try

    End Sub

    ''' <summary>
    ''' The document is named after the current database, and the timeline control and CVP
    ''' preferences are passed to TimeLineFunctions.PrintPreview. RefreshCalendar runs only when the
    ''' preview returns without an exception.
    ''' </summary>
    Public Shared Sub TimelinePrintPreview(ByVal UsrViewCalendar As UsrViewCalendar)

        Dim TimeLinePrintDocument1 As New TimeLinePrintDocument
        Try
            TimeLinePrintDocument1.DocumentName = UsrViewCalendar.HostFramework.CurrentDatabase
            TimeLineFunctions.PrintPreview(UsrViewCalendar.HostApplication, UsrViewCalendar.Timeline.TimeLineControl, TimeLinePrintDocument1, UsrViewCalendar.PreferencesCVP, UsrViewCalendar.HostFramework.CurrentDatabase)
            UsrViewCalendar.RefreshCalendar()
        Catch ex As Exception
            ' Printer failures are recognised by an exact, case-sensitive match on the exception
            ' message and get a guidance box. Every other exception is only logged.
            If ex.Message = "The RPC server is unavailable" Then
                MessageBox.Show("Windows can not access your selected printer." & vbNewLine & "Try one or more of the following:" & vbNewLine & "*Check the printer by printing a test page from Windows." & vbNewLine & "*Make sure the printer is turned on and online" & vbNewLine & "*Make sure you have access to the shared printer on the network.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                LogError.Write(ex, "TimelinePrintPreview")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Two separate Try blocks are used so a failure while building the document name is logged and
    ''' the preview still runs.
    ''' </summary>
    Public Shared Sub SchedulePrintPreview(ByVal UsrViewCalendar As UsrViewCalendar)

        Dim SchedulePrintDocument1 As New SchedulePrintDocument

        'Document Name
        Try
            ' With no filter applied, the document takes the database name. With a STATIC filter,
            ' the field key picks a prefix: key "Companies" with Value1 "Main Office" gives
            ' "Company: Main Office". Keys not listed leave the name empty.
            If Not UsrViewCalendar.Schedule1.FilterConditionApplied Is Nothing Then
                Dim exportDocumentName As String = String.Empty
                If UsrViewCalendar.Schedule1.FilterConditionApplied.Value2 = "STATIC" Then
                    Select Case UsrViewCalendar.Schedule1.FilterConditionApplied.Field.Key
                        Case "ScheduledWith"
                            exportDocumentName = "Contact: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
                        Case "Companies"
                            exportDocumentName = "Company: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
                        Case "Groups"
                            exportDocumentName = "Group: " + UsrViewCalendar.Schedule1.FilterConditionApplied.Value1
                    End Select

                    ' Only a filter with exactly one sub-condition adds it to the name, for
                    ' example " AND Filter: (Status Equal Open)", with the operator written as its
                    ' enum name. With zero or several sub-conditions nothing is appended.
                    If UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions.Count = 1 Then
                        Dim fieldName As String
                        Dim Value1 As String
                        Dim condition1 As String
                        Value1 = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).Value1.ToString()
                        condition1 = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).ConditionOperator.ToString()
                        fieldName = UsrViewCalendar.Schedule1.FilterConditionApplied.Conditions(0).Field.Key
                        exportDocumentName += " AND Filter: (" & fieldName & " " & condition1 & " " & Value1 & ")"
                    End If

                Else
                    ' Filters that are not static are named by their Key alone.
                    exportDocumentName = "Filter: " & UsrViewCalendar.Schedule1.FilterConditionApplied.Key
                End If
                ' If an exception is raised earlier in this block, DocumentName is not set here
                ' and the catch below only logs.
                SchedulePrintDocument1.DocumentName = exportDocumentName
            Else
                SchedulePrintDocument1.DocumentName = UsrViewCalendar.HostFramework.CurrentDatabase
            End If
        Catch ex As Exception
            LogError.Write(ex, "SchedulePrintPreview:DocumentName")
        End Try

        Try
            ' Runs after DocumentName is set, because the centre header falls back to DocumentName
            ' when its preference is empty.
            UsrViewCalendar.PrintPreviewLoadPreferences(SchedulePrintDocument1)

            'Schedule Data Properties
            Try
                ' The gradient is applied unless the preference is exactly "FALSE", so an empty or
                ' missing value still applies it. The assignments change the styles of the
                ' displayed Schedule1 and ScheduleDayView controls themselves.
                If UsrViewCalendar.PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then
                    'Use default color/gradient
                Else
                    'Set color/gradient
                    UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackColor = Color.White
                    UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackColorGradient = Color.FromArgb(190, 209, 234)
                    UsrViewCalendar.Schedule1.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.ForwardDiagonal

                    UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackColor = Color.White
                    UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackColorGradient = Color.FromArgb(190, 209, 234)
                    UsrViewCalendar.ScheduleDayView.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.ForwardDiagonal
                End If

                'Print Preview
                ScheduleFunctions.PrintPreview(UsrViewCalendar.HostApplication, UsrViewCalendar.Schedule1, SchedulePrintDocument1, UsrViewCalendar.PreferencesCVP, UsrViewCalendar.HostFramework.CurrentDatabase)
                UsrViewCalendar.RefreshCalendar()
            Catch ex As Exception
                LogError.Write(ex, "ScheduleFunctions:PrintPreview")
            End Try

        Catch ex As Exception
            ' Same exact-message printer check as the timeline preview.
            If ex.Message = "The RPC server is unavailable" Then
                MessageBox.Show("Windows can not access your selected printer." & vbNewLine & "Try one or more of the following:" & vbNewLine & "*Check the printer by printing a test page from Windows." & vbNewLine & "*Make sure the printer is turned on and online" & vbNewLine & "*Make sure you have access to the shared printer on the network.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                LogError.Write(ex, "SchedulePrintPreview")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the CVP print preferences into the document and binds it to Schedule1. Each font is
    ''' replaced only when its Size preference is non-empty. The style is the sum of enum flags, so
    ''' Bold (1) plus Underline (4) with Italic off gives 5. A bad value such as a non-numeric size
    ''' skips the remaining fonts through the shared Catch, while headers and footers are still
    ''' applied.
    ''' </summary>
    Private Sub PrintPreviewLoadPreferences( _
ByVal SchedulePrintDocument As SchedulePrintDocument)
        Try
            'Fonts
            Try
                If Me.PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then
                    SchedulePrintDocument.DayFont = New Font( _
                        Me.PreferencesCVP.GetValue("Schedule.PrintDayFont.Name"), _
                        CSng(Me.PreferencesCVP.GetValue("Schedule.PrintDayFont.Size")), _
                        CType((IIf(Me.PreferencesCVP.GetValue("Schedule.PrintDayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintDayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintDayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular)) _
                        , FontStyle), System.Drawing.GraphicsUnit.Point)
                End If

                If Me.PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then
                    SchedulePrintDocument.WeekFont = New Font( _
                        Me.PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name"), _
                        CSng(Me.PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size")), _
                        CType((IIf(Me.PreferencesCVP.GetValue("Schedule.PrintWeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintWeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintWeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular)) _
                        , FontStyle), System.Drawing.GraphicsUnit.Point)
                End If

                If Me.PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then
                    SchedulePrintDocument.MonthFont = New Font( _
                        Me.PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name"), _
                        CSng(Me.PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size")), _
                        CType((IIf(Me.PreferencesCVP.GetValue("Schedule.PrintMonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintMonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintMonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular)) _
                        , FontStyle), System.Drawing.GraphicsUnit.Point)
                End If

                If Me.PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size") <> String.Empty Then
                    SchedulePrintDocument.HeaderFont = New Font( _
                        Me.PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Name"), _
                        CSng(Me.PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size")), _
                        CType((IIf(Me.PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular)) _
                    , FontStyle), System.Drawing.GraphicsUnit.Point)
                End If

                If Me.PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size") <> String.Empty Then
                    SchedulePrintDocument.FooterFont = New Font( _
                        Me.PreferencesCVP.GetValue("Schedule.PrintFooterFont.Name"), _
                        CSng(Me.PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size")), _
                        CType((IIf(Me.PreferencesCVP.GetValue("Schedule.PrintFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular)) _
                        , FontStyle), System.Drawing.GraphicsUnit.Point)
                End If

                If Me.PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size") <> String.Empty Then
                    SchedulePrintDocument.DateHeadingsFont = New Font( _
                        Me.PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Name"), _
                        CSng(Me.PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size")), _
                        CType((IIf(Me.PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                        IIf(Me.PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular)) _
                        , FontStyle), System.Drawing.GraphicsUnit.Point)
                End If
            Catch ex As Exception

            End Try

            'Headers
            SchedulePrintDocument.HeaderLeft = Me.PreferencesCVP.GetValue("Schedule.PrintLeftHeader")
            ' When no centre header is stored, the document name set by the caller is used
            ' instead.
            SchedulePrintDocument.HeaderCenter = Me.PreferencesCVP.GetValue("Schedule.PrintCenterHeader")
            If SchedulePrintDocument.HeaderCenter = String.Empty Then
                SchedulePrintDocument.HeaderCenter = SchedulePrintDocument.DocumentName
            End If
            SchedulePrintDocument.HeaderRight = Me.PreferencesCVP.GetValue("Schedule.PrintRightHeader")

            'Footers
            SchedulePrintDocument.FooterLeft = Me.PreferencesCVP.GetValue("Schedule.PrintLeftFooter")
            SchedulePrintDocument.FooterCenter = Me.PreferencesCVP.GetValue("Schedule.PrintCenterFooter")
            SchedulePrintDocument.FooterRight = Me.PreferencesCVP.GetValue("Schedule.PrintRightFooter")

            'Text
            SchedulePrintDocument.GrayShading = CBool(IIf(Me.PreferencesCVP.GetValue("Schedule.PrintUsingColor") = "TRUE", True, False))
            SchedulePrintDocument.ShowDateHeader = CBool(IIf(Me.PreferencesCVP.GetValue("Schedule.PrintHeader") = "TRUE", True, False))


            ' These settings do not come from preferences: day view prints as booklet, pages use
            ' continuous asymmetric layout, and margins are 50 hundredths of an inch, which is
            ' half an inch on each side.
            SchedulePrintDocument.Schedule = Me.Schedule1
            SchedulePrintDocument.DayViewPrintMode = DayViewPrintMode.Booklet
            SchedulePrintDocument.LayoutPages = LayoutPages.ContinuousAsymmetric
            SchedulePrintDocument.DefaultPageSettings.Margins = New Margins(50, 50, 50, 50)

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferencesPrint")
        End Try
    End Sub

    ''' <summary>
    ''' Has an event-handler signature but does not use sender or e. It previews GridExTaskList with
    ''' the CVP preferences and only logs failures.
    ''' </summary>
    Private Sub GridExPrintPreview(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'GridEX
        Try
            GridExFunctions.PrintPreview(Me.HostApplication, Me.GridExTaskList, Me.PreferencesCVP, Me.HostFramework.CurrentDatabase)
        Catch ex As Exception
            LogError.Write(ex, "GridExPrintPreview")
        End Try
    End Sub

#End Region

#Region " Implements Events "

    Private Sub CustomActivityAdded(ByVal activityType As ActivityType)

    End Sub

    Private Sub CustomActivityChanged(ByVal activityType As ActivityType, ByVal origName As String)

    End Sub

    Private Sub CustomActivityRemoved(ByVal activityType As ActivityType)

    End Sub

    Private Sub ActivityPriorityUpdated()

    End Sub

#End Region

End Class
