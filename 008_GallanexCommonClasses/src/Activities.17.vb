' Shared helpers on the partial Activities class that change Act.Framework activities in bulk and
' keep grid rule lists in step with XML files. The reschedule overloads shift each activity's
' occurrence times by one offset, save it and raise EventAfterReschedule. The reassign overloads
' ask for users in a frmUsers dialog, hand the activities to those users in rotation, save each
' one and raise EventAfterReAssign. The loader functions read a Rules dataset from its XML file
' and bring it in line with a live source (activity types or .res files) or fill in defaults when
' the file is absent. They write it back where they changed or created it, then clear and re-read
' it so the caller gets what is on disk; on any failure they log through LogError and return a
' new, empty Rules.
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Users
Imports Act.Framework.People
Imports Gallanex.Common.Utilities
Imports System.Data.SqlClient
Imports System.Xml
Imports Microsoft.Win32
Imports Gallanex.Common.Data

Partial Public Class Activities

    ''' <summary>
    ''' Moves every activity in the list by the given years, months, days, hours and minutes
    ''' (negative values move it earlier), applying the same offset to OccurTime and OccurEndTime so
    ''' the length of each activity is kept. Each activity is saved with Update and then announced
    ''' through EventAfterReschedule, one at a time, in list order.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, _
                                            ByVal ActivityList As Act.Framework.Activities.ActivityList, _
                                            ByVal intYear As Integer, _
                                            ByVal intMonth As Integer, _
                                            ByVal intDay As Integer, _
                                            ByVal intHour As Integer, _
                                            ByVal intMinute As Integer)

        Dim ActVar As Act.Framework.Activities.Activity
        Dim OccEndTime As DateTime
        Dim OccTime As DateTime

        Try

            For Each ActVar In ActivityList
                ' The parts are added largest first. AddMonths clamps to the last day of a shorter
                ' month, so adding months before days can land on a different day than adding them
                ' the other way round.
                OccTime = ActVar.OccurTime.AddYears(intYear)
                OccTime = OccTime.AddMonths(intMonth)
                OccTime = OccTime.AddDays(intDay)
                OccTime = OccTime.AddHours(intHour)
                OccTime = OccTime.AddMinutes(intMinute)

                OccEndTime = ActVar.OccurEndTime.AddYears(intYear)
                OccEndTime = OccEndTime.AddMonths(intMonth)
                OccEndTime = OccEndTime.AddDays(intDay)
                OccEndTime = OccEndTime.AddHours(intHour)
                OccEndTime = OccEndTime.AddMinutes(intMinute)

                ' Guard so an activity never ends before it starts: if the shifted end is earlier
                ' than the shifted start, the end is set equal to the start, giving a zero-length
                ' activity.
                If OccEndTime < OccTime Then
                    OccEndTime = OccTime
                End If
                ActVar.OccurTime = OccTime
                ActVar.OccurEndTime = OccEndTime
                If ActVar.OccurEndTime < ActVar.OccurTime Then
                    ActVar.OccurEndTime = ActVar.OccurTime
                End If
                ' StartTime and EndTime are checked separately from the occurrence times set just
                ' above; an EndTime earlier than StartTime is raised to match it.
                If ActVar.EndTime < ActVar.StartTime Then
                    ActVar.EndTime = ActVar.StartTime
                End If
                ' Update saves the activity before the event is raised, so EventAfterReschedule
                ' handlers receive an activity whose new times are already stored.
                ActVar.Update()

                RaiseEvent EventAfterReschedule(ActVar)

            Next
        Catch ex As Exception
            ' Any exception ends the loop and is passed to the caller: activities earlier in the
            ' list stay saved with their new times, and later ones are left unchanged.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Same shift as the overload above, but when SkipWeekend is True an activity whose shifted
    ''' start lands on a Saturday or Sunday is pushed on to the following Monday.
    ''' </summary>
    Public Shared Sub RescheduleActivities(ByVal HostFramework As Act.Framework.ActFramework, _
                                            ByVal ActivityList As Act.Framework.Activities.ActivityList, _
                                            ByVal intYear As Integer, _
                                            ByVal intMonth As Integer, _
                                            ByVal intDay As Integer, _
                                            ByVal intHour As Integer, _
                                            ByVal intMinute As Integer, _
                                            ByVal SkipWeekend As Boolean)

        Dim ActVar As Act.Framework.Activities.Activity
        Dim OccEndTime As DateTime
        Dim OccTime As DateTime

        Try

            For Each ActVar In ActivityList
                OccTime = ActVar.OccurTime.AddYears(intYear)
                OccTime = OccTime.AddMonths(intMonth)
                OccTime = OccTime.AddDays(intDay)
                OccTime = OccTime.AddHours(intHour)
                OccTime = OccTime.AddMinutes(intMinute)

                OccEndTime = ActVar.OccurEndTime.AddYears(intYear)
                OccEndTime = OccEndTime.AddMonths(intMonth)
                OccEndTime = OccEndTime.AddDays(intDay)
                OccEndTime = OccEndTime.AddHours(intHour)
                OccEndTime = OccEndTime.AddMinutes(intMinute)

                ' Example: an activity on a Friday shifted by one day lands on Saturday, so two
                ' more days are added and it starts on Monday. The end gets the same two days, so
                ' the duration is unchanged.
                If SkipWeekend Then
                    ' Only the start's weekday is tested. The end is moved by the same amount
                    ' whatever weekday it falls on, and the time of day is kept.
                    If OccTime.DayOfWeek = DayOfWeek.Saturday Then
                        OccTime = OccTime.AddDays(2)
                        OccEndTime = OccEndTime.AddDays(2)
                    ElseIf OccTime.DayOfWeek = DayOfWeek.Sunday Then
                        OccTime = OccTime.AddDays(1)
                        OccEndTime = OccEndTime.AddDays(1)
                    End If
                End If

                If OccEndTime < OccTime Then
                    OccEndTime = OccTime
                End If
                ActVar.OccurTime = OccTime
                ActVar.OccurEndTime = OccEndTime
                If ActVar.OccurEndTime < ActVar.OccurTime Then
                    ActVar.OccurEndTime = ActVar.OccurTime
                End If
                If ActVar.EndTime < ActVar.StartTime Then
                    ActVar.EndTime = ActVar.StartTime
                End If
                ActVar.Update()

                RaiseEvent EventAfterReschedule(ActVar)

            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Reassigns the activities behind the selected grid rows. The user picks one or more users in
    ''' a frmUsers dialog, and the activities are shared among the picked users in turn, with each
    ''' saved and announced through EventAfterReAssign.
    ''' </summary>
    Public Shared Sub ReassignActivity(ByVal HostFramework As Act.Framework.ActFramework, _
                                            ByVal mGrid As Janus.Windows.GridEX.GridEX)

        Dim frmUser As frmUsers = Nothing
        Dim User As Act.Framework.Users.User
        Dim ActivitiesArray() As Act.Framework.Activities.Activity
        Dim NewGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
        Dim ActivityIdsArray() As Guid
        Dim gridItem As Janus.Windows.GridEX.GridEXSelectedItem
        Dim intArrayCount As Integer
        Dim grdRow As Janus.Windows.GridEX.GridEXRow
        Dim ActVar As Act.Framework.Activities.Activity
        Dim ReassignedToGuid As Guid
        Dim intUserCtr As Integer
        Dim intListCtr As Integer

        Try
            frmUser = New frmUsers

            ' With nothing selected the method returns before the dialog is shown; the Finally
            ' block still runs on Exit Sub, so the form created above is disposed.
            Select Case mGrid.SelectedItems.Count
                Case 0

                    Exit Sub

                Case 1

                    ' The prompt text gives the count so the user knows how many records the
                    ' choice affects.
                    frmUser.pnlMain.Text = "Reassign this 1 record?"

                Case Else

                    frmUser.pnlMain.Text = "Reassign these " & mGrid.SelectedItems.Count.ToString & " records?"

            End Select

            ' Every user known to the framework is offered; the list items are the User objects
            ' themselves, so their ID can be read back after the dialog closes.
            For Each User In HostFramework.Users.Users
                frmUser.lstUsers.Items.Add(User)
            Next

            If frmUser.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The id array is sized to the selection count, and intArrayCount starts at zero
                ' because it is a fresh local, so each selected row fills the next slot.
                ReDim ActivityIdsArray(mGrid.SelectedItems.Count - 1)

                For Each gridItem In mGrid.SelectedItems
                    grdRow = gridItem.GetRow()
                    ' Each selected row must be bound to a DataRow that has an "ACTIVITY
                    ' ActivityId" column holding a Guid; the activity ids are read from that
                    ' column.
                    ActivityIdsArray(intArrayCount) = CType(grdRow.DataRow.Item("ACTIVITY ActivityId"), Guid)
                    intArrayCount = intArrayCount + 1
                Next

                ' The activity objects are loaded from the collected ids, and it is these objects,
                ' not the grid rows, that are changed and saved.
                ActivitiesArray = GetActivitiesByGuids(HostFramework, ActivityIdsArray, False)

                intUserCtr = 0

                ' Round-robin assignment: with five activities and two picked users, the first
                ' user gets activities 1, 3 and 5 and the second gets 2 and 4. At least one user
                ' must be selected for SelectedItems(intUserCtr) to have an item.
                For Each ActVar In ActivitiesArray
                    ReassignedToGuid = New Guid
                    ReassignedToGuid = CType(frmUser.lstUsers.SelectedItems(intUserCtr).ID, Guid)
                    ' The organizer is not the User but the calendar delegate grantor found by
                    ' that user's ID as accessor id.
                    NewGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(ReassignedToGuid)
                    ActVar.Organizer = CType(NewGrantor, Act.Framework.CalendarDelegates.CalendarDelegateGrantor)
                    ActVar.Update()
                    intUserCtr += 1
                    ' Once the counter passes the last picked user it returns to zero, which keeps
                    ' the rotation going however many activities there are.
                    If intUserCtr > (frmUser.lstUsers.SelectedItems.Count - 1) Then
                        intUserCtr = 0
                    End If

                    ' The event is raised after Update, once per activity.
                    RaiseEvent EventAfterReAssign(ActVar)

                Next
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The dialog form is disposed on every way out, including the early exit, a cancelled
            ' dialog and an exception.
            If frmUser IsNot Nothing Then frmUser.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same rotation as the grid overload, but the activities come straight from the given list, so
    ''' no grid lookup or id reload is needed.
    ''' </summary>
    Public Shared Sub ReassignActivity(ByVal HostFramework As Act.Framework.ActFramework, _
                                            ByVal ActivityList As Act.Framework.Activities.ActivityList)

        Dim frmUser As frmUsers = Nothing
        Dim User As Act.Framework.Users.User
        Dim NewGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
        Dim ReassignedToGuid As Guid
        Dim intUserCtr As Integer
        Dim intListCtr As Integer
        Dim ActVar As Act.Framework.Activities.Activity

        Try
            frmUser = New frmUsers

            ' An empty list returns before the dialog is shown, and the Finally block disposes the
            ' form.
            Select Case ActivityList.Count
                Case 0

                    Exit Sub

                Case 1

                    frmUser.pnlMain.Text = "Reassign this 1 record?"

                Case Else

                    frmUser.pnlMain.Text = "Reassign these " & ActivityList.Count.ToString & " records?"

            End Select

            For Each User In HostFramework.Users.Users
                frmUser.lstUsers.Items.Add(User)
            Next

            If frmUser.ShowDialog = Windows.Forms.DialogResult.OK Then
                intUserCtr = 0

                ' Activities are handed out in list order. The user counter wraps after the last
                ' picked user, so with three activities and one user, that user gets all three.
                For Each ActVar In ActivityList
                    ReassignedToGuid = New Guid
                    ReassignedToGuid = CType(frmUser.lstUsers.SelectedItems(intUserCtr).ID, Guid)
                    NewGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(ReassignedToGuid)
                    ActVar.Organizer = CType(NewGrantor, Act.Framework.CalendarDelegates.CalendarDelegateGrantor)
                    ActVar.Update()
                    intUserCtr += 1
                    If intUserCtr > (frmUser.lstUsers.SelectedItems.Count - 1) Then
                        intUserCtr = 0
                    End If

                    RaiseEvent EventAfterReAssign(ActVar)

                Next
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If frmUser IsNot Nothing Then frmUser.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the rules list of activity types from the XML file and the framework's current types.
    ''' The Key of each matching row is refreshed to the type's id, new active types are added, rows
    ''' for types that no longer exist are dropped, and the result is saved and read back.
    ''' </summary>
    Public Shared Function LoadActivityTypesFromXML(ByVal HostFramework As Act.Framework.ActFramework, ByVal FileName As String, ByVal DefaultEnabled As Boolean) As Gallanex.Common.GridEx.Rules

        Dim rReturn As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
        Dim at As Act.Framework.Activities.ActivityType
        Dim drTmp As System.Data.DataRow
        Dim blnExists As Boolean
        Dim array As ArrayList
        Dim intLoop As Integer
        Dim drNew As System.Data.DataRow
        Dim aAct As Act.Framework.Activities.ActivityType()

        Try
            ' A missing file is not an error: the dataset starts empty and is filled from the
            ' framework's types.
            If System.IO.File.Exists(FileName) Then
                rReturn.ReadXml(FileName)
            End If

            blnExists = False

            ' The types are read once and used both to add rows and to decide which rows to drop.
            aAct = HostFramework.Activities.GetActivityTypes(False)

            For Each at In aAct
                blnExists = False
                For Each drTmp In rReturn.Tables(0).Rows
                    ' Rows are matched by type name in Column2, so a renamed type is treated as
                    ' new, and its old row is dropped in the second pass.
                    If drTmp.Item("Column2") = at.Name Then
                        drTmp.Item("Key") = at.ActivityTypeId
                        drTmp.AcceptChanges()
                        blnExists = True
                        Exit For
                    End If

                Next

                rReturn.Tables(0).AcceptChanges()

                ' Only active types get new rows. Inactive types that already have a row keep it,
                ' because the removal pass below checks against all types returned, active or not.
                If Not blnExists And at.IsActive Then

                    drNew = rReturn.Tables("Rules").NewRow
                    drNew.Item("Column2") = at.Name

                    ' When the file existed before, a type that appears later is added disabled;
                    ' only on a first run with no file does DefaultEnabled decide.
                    If System.IO.File.Exists(FileName) Then
                        drNew.Item("isEnabled") = False
                    Else
                        drNew.Item("isEnabled") = DefaultEnabled
                    End If

                    drNew.Item("Key") = at.ActivityTypeId
                    rReturn.Tables("Rules").Rows.Add(drNew)
                End If
            Next

            array = New ArrayList

            ' Rows to drop are first gathered and only removed afterwards, because removing rows
            ' inside this index loop would shift later rows and skip some of them.
            For intLoop = 0 To rReturn.Tables(0).Rows.Count - 1
                blnExists = False
                drTmp = rReturn.Tables(0).Rows(intLoop)
                For Each at In aAct
                    If drTmp.Item("Column2") = at.Name Then
                        blnExists = True
                        Exit For
                    End If
                Next
                If (Not blnExists) Then
                    array.Add(rReturn.Tables(0).Rows(intLoop))
                End If

            Next

            For intLoop = 0 To array.Count - 1
                rReturn.Tables(0).Rows.Remove(CType(array(intLoop), DataRow))
            Next

            rReturn.Tables(0).AcceptChanges()


            ' The folder of FileName is created if needed so that WriteXml can create the file.
            If Not System.IO.Directory.Exists(Computer.JustPath(FileName)) Then
                System.IO.Directory.CreateDirectory(Computer.JustPath(FileName))
            End If

            ' The file is written with its schema so later ReadXml calls rebuild the same columns
            ' and types.
            rReturn.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
            ' ReadXml adds to the rows already present, so the table is cleared first; without
            ' this every row would appear twice.
            rReturn.Tables("Rules").Rows.Clear()

            rReturn.ReadXml(FileName)

            Return rReturn
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFileActivityTypes")
        End Try

        ' Reached only after an error has been logged: the caller gets an empty Rules instead of
        ' an exception.
        Return New Gallanex.Common.GridEx.Rules

    End Function

    ''' <summary>
    ''' Returns the colour rules stored in FileName. When the file does not exist, it first tries to
    ''' carry over an older rules file for two specific product names, and if there is still no file
    ''' it seeds four default rules and saves them.
    ''' </summary>
    Public Shared Function LoadColorRulesFromXML(ByVal FileName As String, ByVal ProductName As String) As Gallanex.Common.GridEx.Rules

        Dim rReturn As New Gallanex.Common.GridEx.Rules
        Dim dr As DataRow
        Dim drTmp As DataRow
        Dim strOldFileName As String

        Try
            ' Carry-over happens only when FileName is missing; an existing file is never
            ' overwritten by the older one.
            If Not System.IO.File.Exists(FileName) Then

                If ProductName = "Impact - Calendar View Plus" Then

                    strOldFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Calendar View Plus\ColorRules.xml"
                    If File.Exists(strOldFileName) Then
                        rReturn.ReadXml(strOldFileName)
                        For Each drTmp In rReturn.Tables("Rules").Rows
                            ' Carried-over rows have the activity table name and a space put in
                            ' front of their Column2 and TargetColumn values, so their column
                            ' names get the same table prefix that the default rules below use.
                            drTmp.Item("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + drTmp.Item("Column2")
                            drTmp.Item("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + drTmp.Item("TargetColumn")
                        Next

                        ' The carried-over rules are saved only when at least one row was read; an
                        ' empty older file leaves FileName absent, so the defaults below are
                        ' created instead.
                        If rReturn.Tables("Rules").Rows.Count <> 0 Then
                            rReturn.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
                        End If
                    End If
                End If

                If ProductName = "Impact - Task List Plus" Then
                    strOldFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Task List Plus\ColorRules.xml"
                    If File.Exists(strOldFileName) Then
                        rReturn.ReadXml(strOldFileName)
                        For Each drTmp In rReturn.Tables("Rules").Rows
                            drTmp.Item("Column2") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + drTmp.Item("Column2")
                            drTmp.Item("TargetColumn") = ACTData.ACTTableName.TBL_ACTIVITY.ToString + " " + drTmp.Item("TargetColumn")
                        Next

                        If rReturn.Tables("Rules").Rows.Count <> 0 Then
                            rReturn.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
                        End If
                    End If
                End If

            End If

            ' Still no file means no older file was carried over: four default rules are added,
            ' two on priority values, one on activity type and one on the regarding text, each
            ' with its own formatting values.
            If Not System.IO.File.Exists(FileName) Then
                With rReturn.Tables("Rules")
                    dr = .NewRow
                    dr.Item("AllowMerge") = True
                    dr.Item("Column2") = "ACTIVITY Priority"
                    dr.Item("ConditionOperator") = 8
                    dr.Item("isEnabled") = True
                    dr.Item("FormatStyle_Appearance") = "Empty"
                    dr.Item("FormatStyle_BackColor") = "-8323200"
                    dr.Item("FormatStyle_BackColorGradient") = "0"
                    dr.Item("FormatStyle_BackgroundGradientMode") = 0
                    dr.Item("FormatStyle_Blend") = -1
                    dr.Item("FormatStyle_BlendGradient") = -1
                    dr.Item("FormatStyle_Font") = "Arial"
                    dr.Item("FormatStyle_FontSize") = 8
                    dr.Item("FormatStyle_FontBold") = False
                    dr.Item("FormatStyle_FontItalic") = False
                    dr.Item("FormatStyle_FontStrikeout") = False
                    dr.Item("FormatStyle_FontUnderline") = False
                    dr.Item("FormatStyle_ForeColor") = "-16777216"
                    dr.Item("Key") = "Priority = Medium"
                    dr.Item("TargetColumn") = "ACTIVITY Priority"
                    dr.Item("Value1") = "Medium"
                    dr.Item("FilterType") = "VALUE"
                    dr.Item("FilterDateFrom") = 0
                    dr.Item("FilterDateTo") = 0
                    dr.Item("FilterNumeric") = 0
                    dr.Item("FilterString") = ""
                    .Rows.Add(dr)

                    dr = .NewRow
                    dr.Item("AllowMerge") = True
                    dr.Item("Column2") = "ACTIVITY Priority"
                    dr.Item("ConditionOperator") = 8
                    dr.Item("isEnabled") = True
                    dr.Item("FormatStyle_Appearance") = "Empty"
                    dr.Item("FormatStyle_BackColor") = "-33398"
                    dr.Item("FormatStyle_BackColorGradient") = "0"
                    dr.Item("FormatStyle_BackgroundGradientMode") = 0
                    dr.Item("FormatStyle_Blend") = -1
                    dr.Item("FormatStyle_BlendGradient") = -1
                    dr.Item("FormatStyle_Font") = "Arial"
                    dr.Item("FormatStyle_FontSize") = 8
                    dr.Item("FormatStyle_FontBold") = False
                    dr.Item("FormatStyle_FontItalic") = False
                    dr.Item("FormatStyle_FontStrikeout") = False
                    dr.Item("FormatStyle_FontUnderline") = False
                    dr.Item("FormatStyle_ForeColor") = "-16777216"
                    dr.Item("Key") = "Priority = High"
                    dr.Item("TargetColumn") = "ACTIVITY Priority"
                    dr.Item("Value1") = "High"
                    dr.Item("FilterType") = "VALUE"
                    dr.Item("FilterDateFrom") = 0
                    dr.Item("FilterDateTo") = 0
                    dr.Item("FilterNumeric") = 0
                    dr.Item("FilterString") = ""
                    .Rows.Add(dr)

                    dr = .NewRow
                    dr.Item("AllowMerge") = True
                    dr.Item("Column2") = "ACTIVITY Type"
                    dr.Item("ConditionOperator") = 8
                    dr.Item("isEnabled") = True
                    dr.Item("FormatStyle_Appearance") = "Empty"
                    dr.Item("FormatStyle_BackColor") = "-8323073"
                    dr.Item("FormatStyle_BackColorGradient") = "0"
                    dr.Item("FormatStyle_BackgroundGradientMode") = 0
                    dr.Item("FormatStyle_Blend") = -1
                    dr.Item("FormatStyle_BlendGradient") = -1
                    dr.Item("FormatStyle_Font") = "Arial"
                    dr.Item("FormatStyle_FontSize") = 8
                    dr.Item("FormatStyle_FontBold") = False
                    dr.Item("FormatStyle_FontItalic") = False
                    dr.Item("FormatStyle_FontStrikeout") = False
                    dr.Item("FormatStyle_FontUnderline") = False
                    dr.Item("FormatStyle_ForeColor") = "-8355712"
                    dr.Item("Key") = "Type = Call"
                    dr.Item("TargetColumn") = "ACTIVITY Type"
                    dr.Item("Value1") = "Call"
                    dr.Item("FilterType") = "VALUE"
                    dr.Item("FilterDateFrom") = 0
                    dr.Item("FilterDateTo") = 0
                    dr.Item("FilterNumeric") = 0
                    dr.Item("FilterString") = ""
                    .Rows.Add(dr)

                    dr = .NewRow
                    dr.Item("AllowMerge") = True
                    dr.Item("Column2") = "ACTIVITY Regarding"
                    dr.Item("ConditionOperator") = 8
                    dr.Item("isEnabled") = True
                    dr.Item("FormatStyle_Appearance") = "Empty"
                    dr.Item("FormatStyle_BackColor") = "-128"
                    dr.Item("FormatStyle_BackColorGradient") = "0"
                    dr.Item("FormatStyle_BackgroundGradientMode") = 0
                    dr.Item("FormatStyle_Blend") = -1
                    dr.Item("FormatStyle_BlendGradient") = -1
                    dr.Item("FormatStyle_Font") = "Arial"
                    dr.Item("FormatStyle_FontSize") = 8
                    dr.Item("FormatStyle_FontBold") = False
                    dr.Item("FormatStyle_FontItalic") = False
                    dr.Item("FormatStyle_FontStrikeout") = False
                    dr.Item("FormatStyle_FontUnderline") = False
                    dr.Item("FormatStyle_ForeColor") = "-16777216"
                    dr.Item("Key") = "Regarding Follow-up"
                    dr.Item("TargetColumn") = "ACTIVITY Regarding"
                    dr.Item("Value1") = "Follow-up"
                    dr.Item("FilterType") = "VALUE"
                    dr.Item("FilterDateFrom") = 0
                    dr.Item("FilterDateTo") = 0
                    dr.Item("FilterNumeric") = 0
                    dr.Item("FilterString") = ""
                    .Rows.Add(dr)
                End With

                ' The four rows were just added, so this check always passes here and the defaults
                ' are written with their schema.
                If rReturn.Tables("Rules").Rows.Count <> 0 Then
                    rReturn.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
                End If
            End If

            ' Clearing before ReadXml keeps rows that are already in memory, such as the defaults
            ' just added, from being loaded twice.
            rReturn.Tables("Rules").Rows.Clear()
            rReturn.ReadXml(FileName)

            Return rReturn
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFileColorRules : " & FileName)
        End Try

        ' Reached only when an error was logged; the file name is included in the log text to help
        ' trace which file failed.
        Return New Gallanex.Common.GridEx.Rules

    End Function

    ''' <summary>
    ''' Returns the rules stored in FileName, first creating the file from an empty Rules when it
    ''' does not exist, so later calls always find a file with the schema.
    ''' </summary>
    Public Shared Function LoadTaskActivityIDFromXML(ByVal FileName As String) As Gallanex.Common.GridEx.Rules

        Dim rReturn As New Gallanex.Common.GridEx.Rules

        Try
            ' Writing the empty dataset with WriteSchema puts the table definition in the file, so
            ' the ReadXml below has the columns even when there are no rows.
            If Not System.IO.File.Exists(FileName) Then
                rReturn.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
            End If

            ' The table is cleared before reading so rows cannot be duplicated by ReadXml.
            rReturn.Tables("Rules").Rows.Clear()
            rReturn.ReadXml(FileName)

            Return rReturn
        Catch ex As Exception
            LogError.Write(ex, "LoadTaskActivityIDFromXML : " & FileName)
        End Try

        Return New Gallanex.Common.GridEx.Rules

    End Function

    ''' <summary>
    ''' Builds the list of calendar resource sets from the .res files in FolderPath and the saved
    ''' rules file. Each file becomes one row named by its file name without extension, rows for
    ''' vanished files are dropped, and the result is saved and read back.
    ''' </summary>
    Public Shared Function LoadCalendarResourcesSetsFromXML(ByVal FileName As String, ByVal FolderPath As String) As Gallanex.Common.GridEx.Rules

        Dim rReturn As New Gallanex.Common.GridEx.Rules
        Dim drTmp As DataRow
        Dim blnExists As Boolean
        Dim DirInfo As DirectoryInfo
        Dim FileInfoArray() As FileInfo
        Dim FileInfoVar As FileInfo
        Dim ArrayRowsToBeDeleted As ArrayList
        Dim intIndex As Integer
        Dim intLoop As Integer
        Dim drNew As DataRow

        Try
            If File.Exists(FileName) Then
                rReturn.ReadXml(FileName)
            End If

            blnExists = False

            DirInfo = New DirectoryInfo(FolderPath)
            ' A FolderPath that does not exist makes GetFiles throw; that is caught below, logged,
            ' and an empty Rules is returned.
            FileInfoArray = DirInfo.GetFiles("*.res")

            intIndex = 0
            For Each FileInfoVar In FileInfoArray
                blnExists = False
                For Each drTmp In rReturn.Tables(0).Rows
                    ' Rows are matched on the name without extension, and Key is refreshed to the
                    ' full file name, so a row keeps its settings while its Key follows the actual
                    ' file.
                    If drTmp.Item("Column2") = Computer.JustFileNameNoExt(FileInfoVar.Name) Then
                        drTmp.Item("Key") = FileInfoVar.Name
                        drTmp.AcceptChanges()
                        blnExists = True
                        Exit For
                    End If

                Next

                If Not blnExists Then
                    drNew = rReturn.Tables("Rules").NewRow
                    drNew.Item("Column2") = Computer.JustFileNameNoExt(FileInfoVar.Name)
                    ' New sets start enabled. SortID is the file's position in the GetFiles
                    ' result, counting every file, not only new ones: a new file found third gets
                    ' SortID 2.
                    drNew.Item("isEnabled") = True
                    drNew.Item("Key") = FileInfoVar.Name
                    drNew.Item("SortID") = intIndex
                    rReturn.Tables("Rules").Rows.Add(drNew)
                    ' The file is saved again after each added row, so a failure later in the loop
                    ' still leaves the rows added so far on disk.
                    If rReturn.Tables("Rules").Rows.Count <> 0 Then
                        rReturn.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
                    End If
                End If
                intIndex += 1

            Next

            ArrayRowsToBeDeleted = New ArrayList

            ' Rows without a matching .res file are collected first and removed after the loop, so
            ' the indexes used here stay valid while looping.
            For intLoop = 0 To rReturn.Tables(0).Rows.Count - 1
                blnExists = False
                drTmp = rReturn.Tables(0).Rows(intLoop)
                For Each FileInfoVar In FileInfoArray
                    If drTmp.Item("Column2") = Computer.JustFileNameNoExt(FileInfoVar.Name) Then
                        blnExists = True
                        Exit For
                    End If
                Next
                If (Not blnExists) Then
                    ArrayRowsToBeDeleted.Add(rReturn.Tables(0).Rows(intLoop))
                End If

            Next

            For intLoop = 0 To ArrayRowsToBeDeleted.Count - 1
                rReturn.Tables(0).Rows.Remove(CType(ArrayRowsToBeDeleted(intLoop), DataRow))
            Next

            rReturn.Tables(0).AcceptChanges()
            ' Saved on every call, even when nothing changed, so the file always matches the
            ' folder's current .res files.
            rReturn.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
            rReturn.Tables("Rules").Rows.Clear()

            rReturn.ReadXml(FileName)

            Return rReturn


        Catch ex As Exception
            ' The error is logged with the file name, and the function falls through to return an
            ' empty Rules.
            LogError.Write(ex, "LoadCalendarResourcesSetsFromXML : " & FileName)
        End Try

        Return New Gallanex.Common.GridEx.Rules

    End Function

End Class
