Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The history and note windows of the Views (frmRecordHistory, frmRecordHistoryExtended and
''' frmRecordNote), on the sample database logged on as Alex Reed.
''' </summary>
Public Class HistoryNoteTests

    Private Shared Function NewPreferences(ByVal Fw As Act.Framework.ActFramework) As Gallanex.Common.Classes.Preferences_Impact
        Return New Gallanex.Common.Classes.Preferences_Impact(Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\", Fw.SupplementalFileManager.Workgroup.Path.ToString)
    End Function

    ''' <summary>
    ''' A private history with an attached file, opened from the Histories list and saved with its time moved to 11:30:
    ''' it stays private, keeps its file and its 20 minutes, and starts at the chosen time.
    ''' </summary>
    <Fact>
    Public Sub HistoryWindowSavesAnEditedHistoryAtTheChosenTimeKeepingItsPrivacyAndFile()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Fw As Act.Framework.ActFramework = App.ActFramework
            Dim File As String = Path.Combine(Path.GetTempPath(), "quote-" & Guid.NewGuid().ToString("N") & ".txt")
            IO.File.WriteAllText(File, "Quote")
            Dim Attachment As Act.Framework.SupplementalFiles.Attachment = Fw.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.File, File, "quote.txt", False)
            Dim History As Act.Framework.Histories.History = Fw.Histories.CreateHistory(Fw.Contacts.GetMyRecord(), Guid.Empty, Fw.Histories.GetHistoryTypes()(0), True,
                                                                                       New Date(2024, 2, 1, 10, 0, 0), New Date(2024, 2, 1, 10, 20, 0), "Quote discussed", "", Attachment)
            Using Window As New frmRecordHistory(App, Fw, NewPreferences(Fw), History)
                Window.Show()
                DirectCast(Window.Controls.Find("CalcboTime", True)(0), DateTimePicker).Value = New Date(2024, 2, 1, 11, 30, 0)
                DirectCast(Window.Controls.Find("UibtnOK", True)(0), Button).PerformClick()
            End Using

            Dim Saved As Act.Framework.Histories.History = Fw.Histories.GetHistories(Nothing, Fw.Contacts.GetMyRecord()).Cast(Of Act.Framework.Histories.History)().Single(Function(H) H.Regarding = "Quote discussed")
            Assert.Equal(New Date(2024, 2, 1, 11, 30, 0), Saved.StartTime)
            Assert.Equal(New Date(2024, 2, 1, 11, 50, 0), Saved.EndTime)
            Assert.True(Saved.IsPrivate)
            Assert.Equal(Attachment.FileName, Saved.AttachmentFileName)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A history of 1 hour 5 minutes opened in the extended history window as the sub-entity windows open one: its
    ''' timer shows 01:05:00, and still does once its duration box (showing "1 hour 5 Minutes") is tabbed through.
    ''' </summary>
    <Fact>
    Public Sub ExtendedHistoryWindowShowsTheLengthOfAnOpenedHistory()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Fw As Act.Framework.ActFramework = App.ActFramework
            Dim Mine As Act.Framework.Contacts.Contact = Fw.Contacts.GetMyRecord()
            Dim Type As Act.Framework.Histories.HistoryType = Fw.Histories.GetHistoryTypes()(0)
            Dim History As Act.Framework.Histories.History = Fw.Histories.CreateHistory(Mine, Guid.Empty, Type, False,
                                                                                       New Date(2024, 2, 1, 10, 0, 0), New Date(2024, 2, 1, 11, 5, 0), "Quote discussed", "")
            Using Window As New frmRecordHistoryExtended(App, Fw, NewPreferences(Fw), Type, Fw.Contacts.GetContactAsContactList(Mine), Nothing, History, "")
                Window.Show()
                Dim Timer As Control = Window.Controls.Find("txtDuration", True)(0)
                Dim Duration As Control = Window.Controls.Find("cboDuration", True)(0)
                Assert.Equal("01:05:00", Timer.Text)
                Assert.Equal("1 hour 5 Minutes", Duration.Text)
                GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Duration, {EventArgs.Empty})
                Assert.Equal("01:05:00", Timer.Text)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A note shown at 9:00, opened from the Notes list and saved as it is, still shows at 9:00.
    ''' </summary>
    <Fact>
    Public Sub NoteWindowSavesAnOpenedNoteAtItsOwnTime()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Fw As Act.Framework.ActFramework = App.ActFramework
            Dim Note As Act.Framework.Notes.Note = Fw.Notes.CreateNote(Nothing, "Prefers mornings", New Date(2024, 2, 2, 9, 0, 0), False, Fw.Contacts.GetMyRecord())
            Note.Update()
            Using Window As New frmRecordNote(App, Fw, NewPreferences(Fw), Note)
                Window.Show()
                DirectCast(Window.Controls.Find("UibtnOK", True)(0), Button).PerformClick()
            End Using

            Dim Saved As Act.Framework.Notes.Note = Fw.Notes.GetNotes(Nothing, Fw.Contacts.GetMyRecord()).Cast(Of Act.Framework.Notes.Note)().Single(Function(N) N.ID = Note.ID)
            Assert.Equal(New Date(2024, 2, 2, 9, 0, 0), Saved.DisplayDate)
        Finally
            App.Close()
        End Try
    End Sub

End Class
