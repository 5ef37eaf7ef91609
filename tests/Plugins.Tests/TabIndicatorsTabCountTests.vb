Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 041 TabIndicators marks the contact detail view's tabs under Mono (its SendMessage of user32.dll is mapped by the
''' plug-in's .dll.config): the Opportunities row's count turned on in its settings window, Lee Carter's
''' Opportunities tab shows his one opportunity.
''' </summary>
Public Class TabIndicatorsTabCountTests

    <Fact>
    Public Sub ContactDetailTabGetsItsCount()
        Host.OnWindows("frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No)
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.TabIndicators.TabIndicators), Host.SampleCopy())
            Host.Pump(1500)
            App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetContacts().Cast(Of Act.Framework.Contacts.Contact).Single(Function(C) C.FullName = "Lee Carter"))
            ' The user picks the Opportunities row, ticks Display Indicator and Display count on tab, and OK.
            Host.OnWindows("frmAbout", New Action(Of Form)(Sub(F)
                                                               Dim Grid As DataGridView = CType(Host.Find(F, "GridEX_TabsContacts"), DataGridView)
                                                               Dim Row As DataGridViewRow = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(R) CType(R.DataBoundItem, DataRowView)("TabName").ToString = "opportunityTab")
                                                               Grid.CurrentCell = Row.Cells.Cast(Of DataGridViewCell).First(Function(C) C.Visible)
                                                               CType(Host.Find(F, "chkOptionIconsContacts"), CheckBox).Checked = True
                                                               CType(Host.Find(F, "chkDisplayGenricCountContacts"), CheckBox).Checked = True
                                                               CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                           End Sub))
            Using Host.OnWindows("MessageBox", DialogResult.OK)   ' an error box in its place (then the test fails, not hangs)
                Host.MenuItem(App, Gallanex.Custom.TabIndicators.TabIndicators.Gallanex_URN_ViewName).PerformClick()
            End Using
            Dim Tabs As TabControl = CType(Host.Find(App.CurrentView, "Tabs"), TabControl)
            Assert.Equal("Opportunities (1)", Tabs.TabPages("opportunityTab").Text)
        End Using
    End Sub
End Class
