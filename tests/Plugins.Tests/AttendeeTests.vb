Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Attendee: enrollment and attendance on two custom tables chosen in its about box (at logon, with no
''' enrollment table set for the database, the about box opens), with buttons on the toolkit's tabs of
''' those tables.
''' </summary>
Public Class AttendeeTests

    ''' <summary>A copy of the sample data with an EVENTS table holding one event, and an ATTENDANCE table.</summary>
    Private Shared Function DataWithEvent() As String
        Dim Data As String = Host.SampleCopy()
        Dim Fw As New Act.Framework.ActFramework
        Fw.LogOn(Data, "Alex Reed", "")
        CustomSubEntity.NewSubEntity(Fw, "EVENTS", "Events", Act.Framework.CustomEntities.ParentEntity.Contact, True, "Events", Nothing)
        CustomSubEntity.NewSubEntity(Fw, "ATTENDANCE", "Attendance", Act.Framework.CustomEntities.ParentEntity.Contact, True, "Attendance", Nothing)
        Dim Events = CustomSubEntity.GetEntityManager(Fw, "EVENTS")
        Dim Workshop As CustomSubEntityGallanex = Events.CreateCustomEntity()
        CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Events).SetValue(Workshop, "Workshop")
        Workshop.Update()
        Fw.LogOff()
        Return Data
    End Function

    ''' <summary>Shows My Record with the toolkit's tab of the table, and clicks the tab's toolbar button of that text; the window it opens gets its first event picked, and an item editor that opens is closed.</summary>
    Private Shared Sub ClickOnTab(ByVal App As Act.UI.ActApplication, ByVal Table As String, ByVal ButtonText As String, ByVal Window As String)
        App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
        Dim Manager = CustomSubEntity.GetEntityManager(App.ActFramework, Table)
        Using Tab As New Form, Grid As New Gallanex.UI.Toolkit.usrEntityGridExControl("act-ui://tab/" & Table, Table, CustomSubEntity.GetEntityList(Manager, Nothing, Nothing), True)
            Tab.Controls.Add(Grid)
            Tab.Show()
            Host.Pump(300)
            Dim Bar As ToolStrip = CType(Host.Find(Grid, "UiCommandBar1"), ToolStrip)
            Host.OnWindows(Window, New Action(Of Form)(Sub(F)
                                                           CType(Host.Find(F, "DataGridView1"), DataGridView).Rows(0).Selected = True
                                                           F.DialogResult = DialogResult.OK
                                                       End Sub),
                           "frmSubEntityItemEdit", New Action(Of Form)(Sub(F) F.Close()))
            Bar.Items.Cast(Of ToolStripItem).Single(Function(I) I.Text = ButtonText).PerformClick()
            Host.Pump(300)
        End Using
    End Sub

    ''' <summary>
    ''' The Enrollment button of the EVENTS tab adds the current contact to the event picked in the
    ''' enrollment window; then Mark Attendance, on the ATTENDANCE tab, records the contact's attendance of
    ''' that event as an ATTENDANCE item under it. (One plug-in start: the toolkit's events are Shared, so
    ''' a second start in this process would answer every click twice.)
    ''' </summary>
    <Fact>
    Public Sub EnrollThenMarkAttendance()
        Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                              CType(Host.Find(F, "cboEnrollment"), ComboBox).SelectedItem = "EVENTS"
                                                              CType(Host.Find(F, "cboAttendance"), ComboBox).SelectedItem = "ATTENDANCE"
                                                              CType(Host.Find(F, "OKButton"), Button).PerformClick()
                                                          End Sub))
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.Attendee.Attendee), DataWithEvent())
            Host.Pump(1500)
            ' The host loads Classes' plug-in too (its CommonPlugin.ACTFM is the framework Attendee's attendance uses).
            For Each Plugin As Act.UI.IPlugin In ActHost.PluginLoader.CreatePlugins(GetType(CommonPlugin).Assembly)
                Plugin.OnLoad(App)
            Next
            Dim Events = CustomSubEntity.GetEntityManager(App.ActFramework, "EVENTS")
            Dim MyRecord As Act.Framework.Contacts.Contact = App.ActFramework.Contacts.GetMyRecord()
            ClickOnTab(App, "EVENTS", "Enrollment", "frmEnrollment")
            Dim Enrolled = CustomSubEntity.GetEntityList(Events, MyRecord, Nothing, Nothing)
            Assert.Equal(1, Enrolled.Count)

            ClickOnTab(App, "ATTENDANCE", "Mark Attendance", "frmAttendance")
            Dim Attendance = CustomSubEntity.GetEntityManager(App.ActFramework, "ATTENDANCE")
            Dim Records = CustomSubEntity.GetEntityList(Attendance, MyRecord, Nothing, Nothing)
            Assert.Equal(1, Records.Count)
            Assert.Equal(Enrolled(0).ID.ToString, CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Attendance).GetValue(Records(0))))
        End Using
    End Sub

End Class
