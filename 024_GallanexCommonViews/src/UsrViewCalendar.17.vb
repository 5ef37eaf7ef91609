' Keeps a list of public Google Calendar holiday feeds in an XML file and saves the calendar's
' grid and panel layouts. LoadCalendarGoogleFromXML either reads the existing file or builds a
' default table of disabled feed entries in memory. It then waits for the file to be free, writes
' the data back with its schema, and rereads the file, so the returned Rules always holds what is
' on disk. SavePreferences writes the schedule grid, task-list grid and panel-manager layouts. All
' file names come from PreferencesCVP, which both methods rely on.
Imports janus = Janus.Windows.GridEX
Imports Gallanex.Common.Classes

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Dates

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Load Calendar"
    '-----------------------------------------------------------------------------------------
    Friend Function LoadCalendarGoogleFromXML(ByVal FileName As String)

        ' One Rules instance is filled by whichever branch runs, written to disk and returned, so
        ' it must exist before the Try.
        Dim Rules As New Gallanex.Common.GridEx.Rules
        Try
            ' An existing file is loaded as it is and no default rows are added to it. The
            ' defaults below are built only when the file is absent.
            If IO.File.Exists(FileName) Then

                Rules.ReadXml(FileName)
            Else
                ' The same DataRow variable is reused for every default entry. NewRow only creates
                ' a detached row with the table's columns, so each row counts only once Rows.Add
                ' has run.
                Dim nRow As System.Data.DataRow

                ' Each default row follows the same pattern: Column2 holds the display name,
                ' isEnabled starts False, Key holds the feed address and SortID gives its
                ' position.
                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "United States Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/usa__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 1
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "United Kingdom Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/uk__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 2
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Canadian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/canadian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 3
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "French Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/french__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 4
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "German Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/german__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 5
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Australian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/australian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 6
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Austrian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/austrian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 7
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Brazilian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/brazilian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 8
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "China Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/china__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 9
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Christian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/christian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 10
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Danish Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/danish__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 11
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Dutch Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/dutch__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 12
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Finnish Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/finnish__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 13
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Greek Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/greek__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 14
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                ' The two Hong Kong entries differ only in their Key prefix. Keys do not always
                ' follow the display name (see Malaysian and South Africa), so neither can be
                ' derived from the other.
                nRow("Column2") = "Hong Kong (C) Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/hong_kong_c__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 15
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Hong Kong Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/hong_kong__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 16
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Indian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/indian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 17
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Indonesian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/indonesian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 18
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Irish Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/irish__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 19
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Islamic Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/islamic__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 20
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Italian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/italian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 21
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Japanese Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/japanese__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 22
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Jewish Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/jewish__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 23
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Malaysian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/malaysia__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 24
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Mexican Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/mexican__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 25
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "New Zealand Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/new_zealand__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 26
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Norwegian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/norwegian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 27
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Philippines Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/philippines__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 28
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Polish Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/polish__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 29
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Portuguese Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/portuguese__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 30
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Russian Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/russian__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 31
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Singapore Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/singapore__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 32
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "South Africa Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/sa__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 33
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "South Korean Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/south_korea__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 34
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Spain Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/spain__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 35
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Swedish Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/swedish__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 36
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Taiwan Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/taiwan__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 37
                Rules.Tables("Rules").Rows.Add(nRow)

                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Thai Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/thai__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 38
                Rules.Tables("Rules").Rows.Add(nRow)

                ' This is the last default row, with SortID 39. The defaults run 1 to 39 with no
                ' gaps, so a new default added after this one would take 40 to keep the order
                ' contiguous.
                nRow = Rules.Tables("Rules").NewRow
                nRow("Column2") = "Vietnamese Holidays"
                nRow("isEnabled") = False
                nRow("Key") = "http://www.google.com/calendar/feeds/vietnamese__en@holiday.calendar.google.com/public/full"
                nRow("SortID") = 39
                Rules.Tables("Rules").Rows.Add(nRow)
            End If

            ' Polls whether the file is busy, as reported by Computer.FileInUse, for up to 51
            ' checks (x from 0 to 50). Each busy check sleeps 100 ms, so the wait is at most about
            ' 5.1 seconds. The loop exits as soon as one check finds the file free.
            For x As Integer = 0 To 50
                If Computer.FileInUse(FileName) Then
                    Threading.Thread.Sleep(100)
                Else
                    Exit For
                End If
            Next
            ' Rechecks because the loop can end with the file still busy, in which case the write
            ' is skipped. WriteSchema stores the table schema inside the file, so the later
            ' ReadXml can rebuild the columns. The write runs even when the file was just read,
            ' which rewrites it in the current layout.
            If Not Computer.FileInUse(FileName) Then Rules.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ' ReadXml adds the file's rows to rows already in memory. Without this Clear, the
            ' table would hold every entry twice, once from memory and once from the file.
            Rules.Tables("Rules").Rows.Clear()
            ' The returned data always comes from the file rather than from memory. If the write
            ' was skipped and the file never existed, this call raises an exception and control
            ' passes to the Catch.
            Rules.ReadXml(FileName)

            ' The function has no As clause, so callers receive the Rules object typed as Object.
            Return Rules
        Catch ex As Exception
            ' Any failure in reading, building or writing is logged together with the file name.
            ' Execution then falls through to the final Return.
            LogError.Write(ex, "LoadCalendarGoogleFromXML : " & FileName)
        End Try
        ' On failure a new, empty Rules is returned instead of Nothing, so callers get an object
        ' with no rows loaded rather than a null.
        Return New Gallanex.Common.GridEx.Rules
    End Function

#End Region

    ''' <summary>
    ''' This public entry point calls the private overload with False.
    ''' </summary>
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub


    ''' <summary>
    ''' Saves three layouts in order: the schedule grid, the task-list grid and the panel manager.
    ''' They share one Try, so a failure in an earlier save skips the ones after it.
    ''' </summary>
    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try
            ' The path is built by joining CurrentDatabaseFolder and the file name with no
            ' separator between them. The folder value therefore has to end with a path separator
            ' for the file to land inside it.
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutSchedule, usrGridExSchedule.GridEXTasks)
            ' The task-list grid layout is saved to its own file in the same folder, using the
            ' same path joining as the schedule grid.
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutTaskList, GridExTaskList)

            ' The preference is compared to the exact string "TRUE" using VB's default binary
            ' comparison, so "True" or "true" takes the shared-file branch. When it matches, each
            ' calendar view gets its own panel layout file. The name is the layout file name, a
            ' dot and the view's ToString value; for a view named Week the file becomes the layout
            ' name followed by ".Week".
            If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
                ' Unlike the grid layout paths, this panel path is not prefixed with
                ' CurrentDatabaseFolder.
                Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, UiPanelManager1)
            Else
                ' Otherwise one panel layout file is shared by all views, so switching views does
                ' not change which file is written.
                Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(PreferencesCVP.xmlFileNamePanelLayout, UiPanelManager1)
            End If

        Catch ex As Exception
            ' The exception is logged and swallowed, so callers are not told that a save failed.
            ' Any layouts after the failing save are not written.
            LogError.Write(ex, "usrViewCalendar:SavePreferences")
        End Try
    End Sub


End Class
