Imports System.Windows.Forms
Imports Xunit

Public Class DymoHistoryTypeTests

    ''' <summary>
    ''' Print Label on Lee Carter with DymoAct's default options (their history options cleared, so the plug-in writes
    ''' them anew): their history type "Access" is none of the database's, so the history-type window opens; it lists
    ''' the database's types, the one picked there is saved and a history of that type is recorded on him.
    ''' </summary>
    <Fact>
    Public Sub PrintLabelRecordsHistoryOfTypePickedInHistoryTypeWindow()
        Dim DefaultOptions As Action = Sub() Call New Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", "", "").SetValue("Dymo.PostAction.CreateHistory", "")
        Dim Data As String = Host.SampleCopy()
        DefaultOptions()
        Host.OnWindows("frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No)
        Using App As Act.UI.ActApplication = Host.Start(GetType(DymoAct.GallanexDymo), Data)
            Host.Pump(1500)
            App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetContacts().Cast(Of Act.Framework.Contacts.Contact).Single(Function(C) C.FullName = "Lee Carter"))
            Host.OnWindows("MessageBox", DialogResult.OK,
                           "frmDymo", New Action(Of Form)(Sub(F) CType(Host.Find(F, "btnPrint"), Button).PerformClick()),
                           "frmHistoryType", New Action(Of Form)(Sub(F)
                                                                     CType(Host.Find(F, "cboHistoryResult"), ComboBox).SelectedItem = "Call Completed"
                                                                     CType(Host.Find(F, "btnSave"), Button).PerformClick()
                                                                 End Sub))
            CType(App.Controls("Contact Detail Toolbar"), ToolStrip).Items("act-ui://com.act/application/menu/tools/DYMOREPORT").PerformClick()
        End Using
        ' Saved unticked, the window turned the history off: the defaults back for the other DymoAct tests.
        DefaultOptions()
        Dim Fw As New Act.Framework.ActFramework
        Fw.LogOn(Data, "Alex Reed", "")
        Dim Lee As Act.Framework.Contacts.Contact = Fw.Contacts.GetContacts().Cast(Of Act.Framework.Contacts.Contact).Single(Function(C) C.FullName = "Lee Carter")
        Assert.Contains(Fw.Histories.GetHistories(Nothing, Lee).Cast(Of Act.Framework.Histories.History), Function(H) H.HistoryType.Name = "Call Completed" AndAlso H.Regarding = "Print DYMO label")
    End Sub

End Class
