' Shared helpers that connect the Act activity framework to a Janus GridEX grid. They look up
' field descriptors and contacts, build grid columns, and apply bulk edits (change fields,
' reschedule, reassign) to the activities behind the grid's selected rows. Each bulk edit shows a
' modal form and acts only when it returns OK. It then reads each selected row's "ACTIVITY
' ActivityId" value, loads that activity, changes it and calls Update on it.
' LoadActivityTypesFromXML keeps a rules XML file in step with the database's activity types, then
' writes the file and reads it back before returning.
Imports Act.Shared.Collections
Imports System.Web
Imports Act.Framework.Forms
Imports Act.Framework.Constants
Imports Act.Shared.Utilities
Imports Janus.Windows.GridEX

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Accounts
Imports Act.Framework.Documents
Imports Act.Framework.Users
Imports Act.Framework.CalendarDelegates

Imports Act.Framework.ComponentModel
Imports System.ComponentModel
Imports Act.Framework.Database

Partial Public Class Activities


    ''' <summary>
    ''' Compares names case-insensitively by upper-casing both sides. The first descriptor that
    ''' matches is returned, and Nothing comes back when none matches.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As Act.Framework.Activities.ActivityFieldDescriptor
        Try
            For Each oActFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor In HostFramework.Activities.GetFieldDescriptors
                If sDatamember.ToUpper = oActFieldDescriptor.Name.ToUpper Then
                    Return oActFieldDescriptor
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Searches the given list first, matching on the string form of each contact's ID. Only when
    ''' no contact matches does it fall back to GetCurrentContact with False.
    ''' </summary>
    Public Shared Function GetContactFromActivitesContactList(ByVal HostFramework As ActFramework, ByVal CurrentIDString As String, ByVal cAppointmentContactList As ContactList) As Contact
        Try
            For Each item As Contact In cAppointmentContactList

                If CurrentIDString = item.ID.ToString Then
                    Return item
                End If

            Next
            Return GetCurrentContact(HostFramework, CurrentIDString, False)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds a single date column titled "Created", bound to the activity's CREATE_DATE field, whose
    ''' visibility follows lVisible.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try

            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Date, "ACTIVITY", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try


            ' Adds the ACTIVITYID column first and always hidden, whatever lVisible says. The
            ' bulk-edit methods later read each row's activity id from the grid's data rows.
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Text, "ACTIVITY", "ACTIVITYID", "ACTIVITYID", "ACTIVITYID", False)

            For Each oActFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Activities.GetFieldDescriptors()
                ' Uses each descriptor's DisplayName as the column key, data member and caption
                ' alike, so the bound data must expose columns under those display names.
                GridExFunctions.GridExColumnCreate(GridEx, oActFieldDescriptor.ACTFieldType, "ACTIVITY", oActFieldDescriptor.DisplayName, oActFieldDescriptor.DisplayName, oActFieldDescriptor.DisplayName, lVisible)

            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When the dialog is not confirmed, no Return is reached. The function then yields its default
    ''' value, DialogResult.None.
    ''' </summary>
    Public Shared Function ChangeActivities(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal sType As String) As System.Windows.Forms.DialogResult
        Try
            Using frm As New frmActivityChange(Nothing, HostFramework)
            frm.SetPanelTitle("Change these " & mGrid.SelectedItems.Count.ToString & " activities?")

            ' sType only pre-ticks one option on the form. An unrecognised value leaves every
            ' option unticked for the user to choose.
            Select Case sType
                Case "PRIORITY"
                    frm.chkPriority.Checked = True
                Case "TYPE"
                    frm.chkType.Checked = True
                Case "REGARDING"
                    frm.chkRegarding.Checked = True
                Case "DATE"
                    frm.chkDate.Checked = True
                Case "LOCATION"
                    frm.chkLocation.Checked = True
            End Select


            If frm.ShowDialog = DialogResult.OK Then

                Dim cActivityList As ActivityList = Nothing

                ' The chosen type and priority are read once, before the loop, and the same values
                ' are applied to every selected activity.
                Dim atselect As Act.Framework.Activities.ActivityType = frm.SelectedType
                Dim apselect As Act.Framework.Activities.ActivityPriority = frm.SelectedPriority

                For Each item As GridEXSelectedItem In mGrid.SelectedItems
                    Try
                        ' A row whose lookup fails is logged and skipped, so one bad row does not
                        ' stop the edits on the rows after it.
                        cActivityList = GetActivityListByGuid(HostFramework, item.GetRow.DataRow("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.Only)
                    Catch ex As Exception
                        LogError.Write(ex, "ChangeActivities:cActivityList")
                        Continue For
                    End Try
                    ' When the lookup finds nothing, the row is left untouched.
                    If cActivityList.Count = 0 Then

                    Else
                        If frm.isDateChecked Then


                            Dim dEndDate As Date
                            ' Each activity keeps its own time of day on the new date. For
                            ' example, if the picked value is at midnight, a 09:30–10:15 activity
                            ' becomes 09:30–10:15 on that day. If the end's time of day falls
                            ' before the start's (23:00 to 01:00, say), the end is pulled back to
                            ' the start.
                            Dim dDate As Date = frm.calDate.Value.AddTicks(cActivityList(0).OccurTime.TimeOfDay.Ticks)
                            dEndDate = frm.calDate.Value.AddTicks(cActivityList(0).OccurEndTime.TimeOfDay.Ticks)
                            If dEndDate < dDate Then dEndDate = dDate

                            cActivityList(0).OccurTime = dDate
                            cActivityList(0).OccurEndTime = dEndDate
                            ' These checks re-apply the end-not-before-start rule after
                            ' assignment, both to the occurrence times and to the separate
                            ' StartTime/EndTime pair.
                            If cActivityList(0).OccurEndTime < cActivityList(0).OccurTime Then cActivityList(0).OccurEndTime = cActivityList(0).OccurTime
                            If cActivityList(0).EndTime < cActivityList(0).StartTime Then cActivityList(0).EndTime = cActivityList(0).StartTime

                        End If
                        If frm.isTypeChecked Then
                            ' Only writes the new and old values to the console; it does not
                            ' change the activity.
                            Console.WriteLine(atselect.ToString)
                            Console.WriteLine(cActivityList(0).Type.ToString)

                            cActivityList(0).Type = atselect

                        End If
                        If frm.isPriorityChecked Then

                            Console.WriteLine(apselect.ToString)
                            Console.WriteLine(cActivityList(0).Priority.ToString)

                            cActivityList(0).Priority = apselect
                        End If

                        If frm.isRegardingChecked Then
                            cActivityList(0).Regarding = frm.SelectedRegarding
                        End If

                        If frm.isLocationChecked Then
                            cActivityList(0).Location = frm.SelectedLocation
                        End If

                        ' All chosen changes on this activity are saved together by one Update
                        ' call.
                        cActivityList(0).Update()

                    End If
                Next

                Return frm.DialogResult
            End If
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the same time-of-day-preserving date logic as ChangeActivities, with the first selected
    ''' calendar day as the new date. There is no per-row Try here, so a lookup error stops the loop
    ''' and is rethrown. Any rows already updated stay updated.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Using frm As New frmCalendar
            frm.SetLblText("Reschedule these " & mGrid.SelectedItems.Count.ToString & " activities?")
            frm.SetbtnText("Reschedule")


            If frm.ShowDialog = DialogResult.OK Then

                Dim cActivityList As ActivityList

                For Each item As GridEXSelectedItem In mGrid.SelectedItems
                    cActivityList = GetActivityListByGuid(HostFramework, item.GetRow.DataRow("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.Only)

                    If cActivityList.Count = 0 Then

                    Else
                        Dim dEndDate As Date
                        Dim dDate As Date = frm.MonthCalendar1.SelectionStart.AddTicks(cActivityList(0).OccurTime.TimeOfDay.Ticks)
                        dEndDate = frm.MonthCalendar1.SelectionStart.AddTicks(cActivityList(0).OccurEndTime.TimeOfDay.Ticks)
                        If dEndDate < dDate Then dEndDate = dDate

                        cActivityList(0).OccurTime = dDate
                        cActivityList(0).OccurEndTime = dEndDate
                        If cActivityList(0).OccurEndTime < cActivityList(0).OccurTime Then cActivityList(0).OccurEndTime = cActivityList(0).OccurTime
                        If cActivityList(0).EndTime < cActivityList(0).StartTime Then cActivityList(0).EndTime = cActivityList(0).StartTime

                        cActivityList(0).Update()


                    End If
                Next


            End If
            End Using


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub ReassignActivity(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try

            Using frm As New frmUsers

            ' With nothing selected, the method leaves before the dialog is shown. Exit Sub inside
            ' Using still disposes the form.
            Select Case mGrid.SelectedItems.Count
                Case 0
                    Exit Sub
                Case 1
                    frm.lblText.Text = "Reassign this 1 activity?"
                Case Else
                    frm.lblText.Text = "Reassign these " & mGrid.SelectedItems.Count.ToString & " activities?"
            End Select

            ' Every user in the framework is offered, and the user may pick several of them.
            For Each item As Act.Framework.Users.User In HostFramework.Users.Users
                frm.lstUsers.Items.Add(item)
            Next


            If frm.ShowDialog = DialogResult.OK Then

                ' Collects the selected rows' activity GUIDs in selection order, so all the
                ' activities can be fetched in a single GetActivitiesByGuids call.
                Dim gg(mGrid.SelectedItems.Count - 1) As System.Guid
                Dim ff As Int32

                For Each item As GridEXSelectedItem In mGrid.SelectedItems
                    Dim gridrow As GridEXRow = item.GetRow
                    gg(ff) = gridrow.DataRow("ACTIVITY ActivityId")
                    ff += 1
                Next


                Dim ac As Act.Framework.Activities.Activity() = GetActivitiesByGuids(HostFramework, gg, False)

                Dim ii As Int32 = 0

                ' The selected users are handed out round-robin. For example, with three
                ' activities and two chosen users, the activities go to user 1, user 2, then user
                ' 1 again.
                For Each actct As Act.Framework.Activities.Activity In ac

                    Dim ss As System.Guid

                    ss = frm.lstUsers.SelectedItems(ii).ID
                    Dim o As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
                    ' The organizer is not set to the User itself. It is set to the
                    ' calendar-delegate grantor found by that user's ID.
                    o = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(ss)


                    actct.Organizer = o
                    actct.Update()

                    ii += 1
                    If ii > frm.lstUsers.SelectedItems.Count - 1 Then ii = 0
                Next

            End If
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The returned Rules set holds one row per activity type. Column2 holds the type's name, Key
    ''' its id and isEnabled a flag.
    ''' </summary>
    Public Shared Function LoadActivityTypesFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String, ByVal IsProject As Boolean) As Rules
        Try
            Dim XmlDoc As New Rules
            ' When the file is missing, the set starts empty and is built from the database's
            ' activity types.
            If System.IO.File.Exists(FileName) Then
                XmlDoc.ReadXml(FileName)
            End If

            Dim bColumnExists As Boolean
            Dim oActivityTypes As Act.Framework.Activities.ActivityType() = HostFramework.Activities.GetActivityTypes(True)
            For Each actacttype As Act.Framework.Activities.ActivityType In oActivityTypes
                bColumnExists = False

                For Each oDataRow As DataRow In XmlDoc.Tables(0).Rows
                    ' Matches rows to types by name and refreshes Key to the type's current id.
                    ' This keeps the stored id in step with the database.
                    If oDataRow("Column2") = actacttype.Name Then
                        oDataRow("Key") = actacttype.ActivityTypeId
                        oDataRow.AcceptChanges()
                        bColumnExists = True
                        Exit For
                    End If
                Next
                XmlDoc.Tables(0).AcceptChanges()

                ' Only active types with no row yet are added. If the file already existed, a new
                ' type starts disabled. On first creation, every type starts enabled unless
                ' IsProject is True.
                If Not bColumnExists And actacttype.IsActive Then
                    Dim dc As DataRow = XmlDoc.Tables("Rules").NewRow
                    dc("Column2") = actacttype.Name
                    If System.IO.File.Exists(FileName) Then
                        dc("isEnabled") = False
                    Else
                        If IsProject Then
                            dc("isEnabled") = False
                        Else
                            dc("isEnabled") = True
                        End If
                    End If
                    dc("Key") = actacttype.ActivityTypeId
                    XmlDoc.Tables("Rules").Rows.Add(dc)

                End If

            Next

            ' Rows whose name matches no current activity type are gathered first and removed
            ' afterwards. Removing them inside the index loop would shift the rows still to be
            ' visited.
            Dim NotFoundColumns As New ArrayList
            For loop1 As Int32 = 0 To XmlDoc.Tables(0).Rows.Count - 1 Step 1
                bColumnExists = False
                Dim oDataRow As DataRow = XmlDoc.Tables(0).Rows(loop1)
                For Each actacttype As Act.Framework.Activities.ActivityType In oActivityTypes
                    If oDataRow("Column2") = actacttype.Name Then
                        bColumnExists = True
                        Exit For
                    End If
                Next
                If Not bColumnExists Then
                    NotFoundColumns.Add(XmlDoc.Tables(0).Rows(loop1))
                End If

            Next

            For loop1 As Int32 = 0 To NotFoundColumns.Count - 1 Step 1
                XmlDoc.Tables(0).Rows.Remove(NotFoundColumns(loop1))
            Next
            XmlDoc.Tables(0).AcceptChanges()

            ' Creates the file's folder when it is missing, so WriteXml does not fail on a first
            ' run.
            If Not System.IO.Directory.Exists(Gallanex.Common.Utilities.Computer.JustPath(FileName)) Then
                System.IO.Directory.CreateDirectory(Gallanex.Common.Utilities.Computer.JustPath(FileName))
            End If

            ' Writes the schema along with the data, so the file can be read back with its column
            ' types intact.
            XmlDoc.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ' Clears the Rules table and reloads it from the file just written, so the returned
            ' set matches what is saved on disk.
            XmlDoc.Tables("Rules").Rows.Clear()
            XmlDoc.ReadXml(FileName)

            Return XmlDoc

        Catch ex As Exception
            ' Any failure is logged and an empty Rules set is returned, so callers never receive
            ' an exception from this method.
            LogError.Write(ex, "LoadXMLFileActivityTypes")
            Return New Rules
        End Try
    End Function


End Class
