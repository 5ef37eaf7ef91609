Imports System.Windows.Forms
Imports Xunit

Public Class DymoLabelTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No}

    ''' <summary>
    ''' DymoAct's Labels button on Lee Carter's detail view: the default label (copied from beside the plug-in) is filled
    ''' from his record (its address object read in the label's editor), Build Map lists the label's objects, and Print
    ''' Label (no DYMO printer here) records the history its options name.
    ''' </summary>
    <Fact>
    Public Sub LabelOfCurrentContactFillsFromHisRecordAndRecordsHistory()
        Dim Data As String = Host.SampleCopy()
        Dim Objects As String() = Nothing
        Dim Address As String = Nothing
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(DymoAct.GallanexDymo), Data)
            Host.Pump(1500)
            App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetContacts().Cast(Of Act.Framework.Contacts.Contact).Single(Function(C) C.FullName = "Lee Carter"))
            Host.OnWindows("MessageBox", DialogResult.OK,
                           "frmDymo", New Action(Of Form)(Sub(F)
                                                              CType(Host.Find(F, "btnPreferences"), Button).PerformClick()
                                                              CType(Host.Find(F, "btnMap"), Button).PerformClick()
                                                              GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Host.Find(F, "btnEdit"), {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                                                              CType(Host.Find(F, "btnPrint"), Button).PerformClick()
                                                          End Sub),
                           "frmOptions", New Action(Of Form)(Sub(F)
                                                                 CType(Host.Find(F, "cboHistoryResult"), ComboBox).SelectedItem = "Call Completed"
                                                                 CType(Host.Find(F, "btnSave"), Button).PerformClick()
                                                             End Sub),
                           "frmMap", New Action(Of Form)(Sub(F)
                                                             Objects = CType(Host.Find(F, "cboObjects"), ComboBox).Items.Cast(Of String).ToArray()
                                                             CType(Host.Find(F, "btnCancel"), Button).PerformClick()
                                                         End Sub),
                           "frmEdit", New Action(Of Form)(Sub(F)
                                                              CType(Host.Find(F, "cbocomponents"), ComboBox).SelectedItem = "Address"
                                                              Address = Host.Find(F, "txtAddress").Text
                                                              F.Close()
                                                          End Sub))
            Dim Bar As ToolStrip = CType(App.Controls("Contact Detail Toolbar"), ToolStrip)
            Bar.Items("act-ui://com.act/application/menu/tools/DYMOREPORT").PerformClick()
        End Using
        Assert.Equal({"Return Address", "Address"}, Objects)
        Assert.Equal(String.Join(Environment.NewLine, "Lee Carter", "Blue Harbor Foods", "12 Harbor Road, Unit 3", "Riverton, WY 82501 "), Address)
        Dim Fw As New Act.Framework.ActFramework
        Fw.LogOn(Data, "Alex Reed", "")
        Dim Lee As Act.Framework.Contacts.Contact = Fw.Contacts.GetContacts().Cast(Of Act.Framework.Contacts.Contact).Single(Function(C) C.FullName = "Lee Carter")
        Assert.Contains(Fw.Histories.GetHistories(Nothing, Lee).Cast(Of Act.Framework.Histories.History), Function(H) H.HistoryType.Name = "Call Completed" AndAlso H.Regarding = "Print DYMO label")
    End Sub

End Class
