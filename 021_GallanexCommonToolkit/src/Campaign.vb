Imports Gallanex.Common.Utilities

''' <summary>
''' The run of an e-mail campaign (written from its caller, the campaign editor's Run, as no folder holds it; built
''' from Notification.OnSchedule and Automation's pieces): the campaign's row of the campaign data set, its contacts
''' (a group or a saved query), and for at most Email_AutoSendCount of them the merged HTML e-mail
''' (Automation.ActionEmailHTML) and a history; the sent count is saved with the row. True when the campaign ran.
''' </summary>
Public Class Campaign
    Public Shared Function OnSchedule(ByVal HostFramework As Act.Framework.ActFramework, ByVal CampaignID As String, ByVal lPreview As Boolean) As Boolean
        Dim lLogFile As New LogFile(True, "Campaign." & CampaignID)
        lLogFile.Record("START OnSchedule " & CampaignID)

        Dim lCurrentWorkDir As String = String.Empty
        Dim lDatabaseName As String = "_Startup"
        If HostFramework.IsLoggedOn Then
            lCurrentWorkDir = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            lDatabaseName = HostFramework.CurrentDatabase
        End If
        Dim preferences As New Classes.Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", lCurrentWorkDir, lDatabaseName)
        preferences.CurrentDatabaseName = lDatabaseName
        Dim ds As DataSet = preferences.GetCampaignDataSet("")
        Dim row As DataRow = Nothing
        For Each r As DataRow In ds.Tables(0).Rows
            If r.Item("ID") = CampaignID Then
                row = r
                Exit For
            End If
        Next
        If row Is Nothing Then
            lLogFile.Record("ERROR: ROW NOT FOUND!")
            Return False
        End If

        Dim l_list As Act.Framework.Contacts.ContactList = Nothing
        If Data.SQL.IsGUID(row("Action_Group").ToString) Then
            lLogFile.Record("GROUP: " & row("Action_Group").ToString)
            Dim gp As Act.Framework.Groups.Group = Classes.Groups.GetGroupByGuid(HostFramework, New System.Guid(row("Action_Group").ToString))
            If gp IsNot Nothing Then l_list = gp.GetContacts(Nothing)
        Else
            Dim fileName As String = lCurrentWorkDir & "\queries\" & Computer.JustFileName(row("Action_Query").ToString)
            lLogFile.Record("QUERY: " & fileName)
            If Not IO.File.Exists(fileName) Then
                lLogFile.Record("ERROR: COULD NOT FIND THE QUERY FILE:" & fileName)
                Return False
            End If
            Dim criteria As Act.Framework.Lookups.Criteria()
            Using q As New IO.FileStream(fileName, IO.FileMode.Open)
                criteria = HostFramework.Lookups.LoadLookupCriteria(q)
            End Using
            l_list = HostFramework.Lookups.LookupContactsReplace(criteria, True, True).GetContacts(Nothing)
        End If
        If l_list Is Nothing Then
            lLogFile.Record("ERROR: NO CONTACTS")
            Return False
        End If
        lLogFile.Record("FOUND " & l_list.Count.ToString & " contacts")

        Dim totalupdates As Integer = l_list.Count
        Try
            totalupdates = System.Math.Min(totalupdates, Convert.ToInt32(Strings.StripNonNumeric(row("Email_AutoSendCount").ToString)))
        Catch ex As Exception
        End Try

        Dim oApplication As Microsoft.Office.Interop.Outlook.Application = New Microsoft.Office.Interop.Outlook.Application
        Dim oApplicationWord As Microsoft.Office.Interop.Word.Application = Nothing
        Dim printPreferences As New DocEngine.PreferencesDataSet(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
        Dim regarding As String = row("Action_Name").ToString & " (" & row("ID").ToString & ")"
        Dim sent As Integer = 0
        For Each oContact As Act.Framework.Contacts.Contact In l_list
            If sent >= totalupdates Then Exit For
            Automation.ActionEmailHTML(HostFramework, oApplication, oApplicationWord, row, Nothing, oContact, lLogFile, printPreferences, lPreview)
            sent += 1
            If Not lPreview Then
                Dim l_history As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory
                l_history.ContactList = HostFramework.Contacts.GetContactAsContactList(oContact)
                l_history.Regarding = regarding
                l_history.Details = regarding & " sent."
                l_history.HistoryType = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.EmailSent)
                l_history.StartTime = Now
                l_history.EndTime = Now
                l_history.Update()
            End If
        Next
        If Not lPreview AndAlso row.Table.Columns("SentCount") IsNot Nothing Then
            row("TotalCount") = l_list.Count
            row("SentCount") = Convert.ToInt32("0" & row("SentCount").ToString) + sent
            preferences.SaveCampaignDataSet(ds, "")
        End If
        lLogFile.Record("SENT " & sent.ToString & " e-mails")
        Return True
    End Function
End Class
