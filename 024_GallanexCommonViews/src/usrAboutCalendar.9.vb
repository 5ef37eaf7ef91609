' Partial WinForms user control that loads the list of Google holiday calendar feeds from an XML
' file and opens related pages and dialogs. LoadCalendarGoogleFromXML reads the file if it exists,
' or otherwise builds a default list of 39 disabled holiday feeds. It then writes the table back
' to the same path with its schema, once the file is free, and reloads it from disk, so callers
' always get what the file now holds. The link and button handlers open a store page in the
' browser or show modal dialogs. Those dialogs are built from the control's HostApplication,
' HostFramework, PreferencesToolkit and PluginMode members.
Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"
    ''' <summary>
    ''' Delegate type for callbacks that take no parameters, despite its name; it has the shape of a
    ''' Sub with an empty argument list.
    ''' </summary>
    Public Delegate Sub CustomEventArgs()

#End Region

    ''' <summary>
    ''' Declared with no As clause, so the result is typed as Object; callers get a
    ''' Gallanex.Common.GridEx.Rules instance holding a "Rules" table. On any exception the error is
    ''' logged and a new, empty Rules is returned instead, so failures never propagate to the
    ''' caller.
    ''' </summary>
    Friend Function LoadCalendarGoogleFromXML(ByVal FileName As String)
        ' Used as a DataSet: its "Rules" table has at least the columns Column2, isEnabled, Key
        ' and SortID, and ReadXml/WriteXml load and save the whole set.
        Dim tblRules As New Gallanex.Common.GridEx.Rules
        Try
            ' An existing file is taken as the user's saved list and loaded as is; only a missing
            ' file triggers the built-in defaults below.
            If IO.File.Exists(FileName) = True Then
                tblRules.ReadXml(FileName)
            Else
                'Holidays
                Dim tblRow As DataRow
                ' Each default row follows the same pattern: Column2 holds the display name,
                ' isEnabled starts False so no feed is active until the user turns it on, Key
                ' holds the public Google Calendar feed address, and SortID numbers the rows in
                ' the order they are added.
                tblRow = tblRules.Tables("Rules").NewRow
                ' First default entry; SortID 1 places it at the top of the list.
                tblRow("Column2") = "United States Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/usa__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 1
                ' NewRow only creates a detached row with the table's schema; the row joins the
                ' table only when Rows.Add is called here.
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "United Kingdom Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/uk__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 2
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Canadian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/canadian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 3
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "French Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/french__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 4
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "German Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/german__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 5
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Australian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/australian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 6
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Austrian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/austrian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 7
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Brazilian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/brazilian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 8
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "China Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/china__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 9
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Christian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/christian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 10
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Danish Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/danish__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 11
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Dutch Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/dutch__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 12
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Finnish Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/finnish__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 13
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Greek Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/greek__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 14
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                ' Two Hong Kong entries follow, each with its own feed key and SortID (15 and 16).
                tblRow("Column2") = "Hong Kong (C) Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/hong_kong_c__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 15
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Hong Kong Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/hong_kong__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 16
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Indian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/indian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 17
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Indonesian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/indonesian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 18
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Irish Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/irish__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 19
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Islamic Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/islamic__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 20
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Italian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/italian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 21
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Japanese Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/japanese__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 22
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Jewish Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/jewish__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 23
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Malaysian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/malaysia__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 24
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Mexican Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/mexican__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 25
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "New Zealand Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/new_zealand__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 26
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Norwegian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/norwegian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 27
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Philippines Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/philippines__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 28
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Polish Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/polish__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 29
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Portuguese Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/portuguese__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 30
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Russian Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/russian__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 31
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Singapore Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/singapore__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 32
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "South Africa Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/sa__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 33
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "South Korean Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/south_korea__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 34
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Spain Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/spain__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 35
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Swedish Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/swedish__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 36
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Taiwan Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/taiwan__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 37
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Thai Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/thai__en@holiday.calendar.google.com/public/full"
                tblRow("SortID") = 38
                tblRules.Tables("Rules").Rows.Add(tblRow)
                tblRow = tblRules.Tables("Rules").NewRow
                tblRow("Column2") = "Vietnamese Holidays"
                tblRow("isEnabled") = False
                tblRow("Key") = "http://www.google.com/calendar/feeds/vietnamese__en@holiday.calendar.google.com/public/full"
                ' Last default entry; SortID 39 matches the count of rows added in this branch.
                tblRow("SortID") = 39
                tblRules.Tables("Rules").Rows.Add(tblRow)
            End If

            ' Counter starts at 0; together with the 100 ms sleep it bounds the wait for the file.
            ' If the file stays busy, Counter reaches 51 after 51 sleeps, about 5.1 seconds, and
            ' the loop gives up.
            Dim Counter As Integer
            ' Waits while another process holds the file, so the write below does not collide with
            ' it; a missing file is checked the same way before it is first created.
            While Gallanex.Common.Utilities.Computer.FileInUse(FileName)
                Threading.Thread.Sleep(100)
                Counter += 1
                ' Caps the wait so a file held open indefinitely cannot hang the UI thread, which
                ' this control runs on.
                If Counter > 50 Then
                    Exit While
                End If
            End While

            ' Checked again after the loop because the wait may have ended by timeout. If the file
            ' is still busy, the write is skipped and the reload below works from whatever is
            ' already on disk.
            If Gallanex.Common.Utilities.Computer.FileInUse(FileName) = False Then
                ' Writing with WriteSchema stores the column definitions in the file, so later
                ' ReadXml calls restore the same columns and types instead of inferring them. This
                ' runs for both branches: a loaded file is rewritten, and a fresh default list is
                ' saved for the first time.
                tblRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If

            ' ReadXml merges into existing rows, so the rows are cleared first; without this, the
            ' in-memory defaults or the earlier load would be duplicated by the reload.
            tblRules.Tables("Rules").Rows.Clear()
            ' Reloading from disk makes the returned table match the file exactly. If the file
            ' never got written (missing and still locked), this read throws and control goes to
            ' the Catch, which yields the empty fallback.
            tblRules.ReadXml(FileName)

            Return tblRules
        Catch ex As Exception
            ' The file name is added to the logged message so the failing path can be identified.
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadCalendarGoogleFromXML : " & FileName)
        End Try
        ' Reached only after an exception; a fresh Rules gives callers an empty table rather than
        ' Nothing.
        Return New Gallanex.Common.GridEx.Rules
    End Function


    ''' <summary>
    ''' Process.Start with a web address hands it to the shell, which opens the store page in the
    ''' user's default browser.
    ''' </summary>
    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        System.Diagnostics.Process.Start("http://www.store.example/item.aspx?sku=DCIMCVP&Action=Add")
    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
        ' Nothing is passed as the third constructor argument while the other three come from the
        ' control's own members.
        Dim frmAboutImpact As New frmAboutImpactMore(HostApplication, HostFramework, Nothing, PreferencesToolkit)
        ' ShowDialog blocks until the dialog closes.
        frmAboutImpact.ShowDialog()
        ' Forms shown with ShowDialog are not disposed when they close, so Dispose is called
        ' explicitly to release the window's resources.
        frmAboutImpact.Dispose()
    End Sub


    ''' <summary>
    ''' Handler with an empty body; the panel keeps its default painting.
    ''' </summary>
    Private Sub usrPnlRegistration_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles usrPnlRegistration.Paint

    End Sub

    ''' <summary>
    ''' Opens the admin module dialog, passing PluginMode where the assemblies dialog above passes
    ''' Nothing and PreferencesToolkit. Like that dialog, it is shown modally and then disposed
    ''' explicitly.
    ''' </summary>
    Private Sub uiBtnAdminPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click
        Dim frmAboutImpact As New frmAboutImpactAdminModule(HostApplication, HostFramework, PluginMode)
        frmAboutImpact.ShowDialog()
        frmAboutImpact.Dispose()
    End Sub

End Class

' TimeLineComboItem, which followed here, is built once, from 025's frmDesignerCal.8.vb (the same class).
