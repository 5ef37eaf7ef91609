Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>A notification's run on the sample database.</summary>
Public Class NotificationRunTests

    ''' <summary>A notification over the Customers group (two contacts) with a send count of 1 updates one contact.</summary>
    <Fact>
    Public Sub GroupNotificationUpdatesNoMoreContactsThanItsSendCount()
        Dim App As Act.UI.ActApplication = DocEngineTests.LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            ' The preferences the run reads (as Notification.OnSchedule makes them).
            Dim Prefs As New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                Framework.SupplementalFileManager.Workgroup.Path.ToString, Framework.CurrentDatabase)
            Prefs.CurrentDatabaseName = Framework.CurrentDatabase
            Dim ds As DataSet = Prefs.GetNotificationDataSet("")
            Dim row As DataRow = ds.Tables(0).NewRow()
            Dim ID As String = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper
            row("ID") = ID
            row("Action_Name") = "Mark customers"
            row("Action_Type") = "NOTIFICATION"
            row("Action_Group") = "00000000-0000-0000-0004-000000000001"
            row("Action_Query") = ""
            row("Email_AttachmentTemplate") = ""
            row("Email_AutoSendCount") = "1"
            row("Options_UpdateAfter") = True
            row("Options_UpdateField") = "City"
            row("Options_UpdateValue") = "Notified " & ID
            ds.Tables(0).Rows.Add(row)
            Prefs.SaveNotificationDataSet(ds, "")

            Notification.OnSchedule(Framework, ID, False)

            Dim City As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("City", Framework)
            Assert.Equal(1, Framework.Contacts.GetContacts(Nothing).Cast(Of Act.Framework.Contacts.Contact).Count(Function(c) "" & City.GetValue(c) = "Notified " & ID))
        Finally
            App.Close()
        End Try
    End Sub

End Class
