Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The welcome wizard (frmWelcomeWizard), the invitation status list (usrAppointmentInvitationStatus)
''' and the extended activity form (frmSubEntityItemEditGallanexActivities), with the host logged on to a working copy
''' of the sample data.
''' </summary>
Public Class PickersAndFormsTests

    ''' <summary>The sample meeting (organised by Alex Reed).</summary>
    Private Shared ReadOnly MeetingId As New Guid("00000000-0000-0000-0006-000000000002")

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "forms93-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    Private Shared Function NewPreferences(ByVal App As Act.UI.ActApplication, ByVal Folder As String) As Preferences_Impact
        Return New Preferences_Impact(Folder & "\", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString(), App.ActFramework.CurrentDatabase)
    End Function

    ''' <summary>
    ''' The welcome wizard opens without an error, with an empty template list, when the user has no templates folder
    ''' (its Load listed that folder's files unchecked and threw, so the wizard failed to open).
    ''' </summary>
    <Fact>
    Public Sub WelcomeWizardOpensWithoutATemplatesFolder()
        ' The folder the wizard lists (under My Documents, which is $HOME and fixed for the process) is missing, as on a
        ' new installation: one that a run of the program left is moved aside for the case and back after it.
        Dim Templates As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Templates\CustomView Templates"
        Dim Aside As String = Templates & "-" & Guid.NewGuid().ToString("N")
        If Directory.Exists(Templates) Then Directory.Move(Templates, Aside)
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = NewFolder()
        ' An error in a window's event is handed to ThreadException (Mono then goes on showing the window).
        Dim Errors As New List(Of Exception)
        Dim OnError As Threading.ThreadExceptionEventHandler = Sub(s, e) Errors.Add(e.Exception)
        AddHandler Application.ThreadException, OnError
        Try
            Using Wizard As New frmWelcomeWizard(App, App.ActFramework, NewPreferences(App, Folder))
                Wizard.Show()

                Assert.Empty(Errors)
                Assert.True(Wizard.Visible)
                Assert.Equal(0, CType(Wizard.Controls.Find("lstTemplates", True)(0), ListBox).Items.Count)
            End Using
        Finally
            RemoveHandler Application.ThreadException, OnError
            App.Dispose()
            Directory.Delete(Folder, True)
            If Directory.Exists(Aside) Then Directory.Move(Aside, Templates)
        End Try
    End Sub

    ''' <summary>
    ''' The invitation status list fills for a meeting its invitee accepted, showing the status (each row's status was
    ''' looked up, for its icon, under a key no column has, so filling the list threw).
    ''' </summary>
    <Fact>
    Public Sub InvitationListFillsForAnAcceptedMeeting()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim Meeting As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, MeetingId, Act.Framework.Activities.FirstInstanceRestriction.All, False)
            Meeting.InvitationStatus = Act.Framework.Activities.ActivityInvitationStatus.Accepted
            Meeting.Update()
            Using List As New usrAppointmentInvitationStatus
                ' Late-bound: the test project does not reference the Janus grid. The grid reads its columns from the
                ' data before it loads the rows; its stand-in raises LoadingRow first, so it is given the list's
                ' columns (no rows) beforehand, as a grid with a saved layout has them.
                Dim Grid As Object = List.Controls.Find("GridEx", True)(0)
                Dim Shape As New DataTable
                For Each Column As String In {"isSelected", "InvitationStatusIcon", "InvitationStatus", "DisplayName", "ID"}
                    Shape.Columns.Add(Column)
                Next
                Grid.SetDataBinding(Shape, "")

                usrAppointmentInvitationStatus.PopulateGrid(App, Framework, Meeting, False, List)

                ' (The icon key the list then sets is not kept by the stand-in's cells, which are made anew on each read.)
                Dim Row As Object = CType(Grid.GetRows(), Object()).Single()
                Assert.Equal("Accepted", CStr(Row.Cells("InvitationStatus").Text))
            End Using
        Finally
            App.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The extended activity form opened on a meeting whose alarm is 90 minutes before shows "90 minutes" in its
    ''' alarm list (it showed "1 hours", which the save read back, so the alarm shrank to an hour).
    ''' </summary>
    <Fact>
    Public Sub ActivityFormShowsANinetyMinuteAlarmAsNinetyMinutes()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = NewFolder()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
            Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
            Item.Update()
            Dim Source As New BindingSource With {.DataSource = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(Item, Manager)}
            Dim Meeting As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, MeetingId, Act.Framework.Activities.FirstInstanceRestriction.All, False)
            Meeting.IsAlarmed = True
            Meeting.LeadMinutes = 90
            Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim View As New Preferences_View(Folder & "\", Share, Framework.CurrentDatabase, "PROJECTS", True, String.Empty)
            Dim Layout As String = Path.Combine(Folder, "Meeting.dly")
            IO.File.WriteAllText(Layout,
                "<Object type=""" & GetType(Form).AssemblyQualifiedName & """ name=""Form1"" children=""Controls"">" &
                "<Object type=""" & GetType(CustomControls.DropDownListGallanex).AssemblyQualifiedName & """ name=""cboAlarm"" children=""Controls"">" &
                "<Property name=""ACTField"">TBL_ACTIVITY Alarm</Property>" &
                "</Object></Object>")
            ' Through reflection, as its grid parameter's type (Janus) is no reference of the tests.
            Dim Ctor As ConstructorInfo = GetType(frmSubEntityItemEditGallanexActivities).GetConstructors().Single(Function(C) C.GetParameters().Length = 15 AndAlso C.GetParameters()(2).ParameterType Is GetType(Act.Framework.Activities.Activity))
            Using Edit As frmSubEntityItemEditGallanexActivities = CType(Ctor.Invoke({App, Framework, Meeting, False, "PROJECTS", Manager, Source, Item, Nothing, Nothing, Nothing, View, NewPreferences(App, Folder), Nothing, Layout}), frmSubEntityItemEditGallanexActivities)
                ' The constructor ends with this binding of the layout's controls, but under the test host (which has no
                ' entry assembly) it stops just before, at the version check of GetOpportunities.
                Edit.SetBinding()

                Assert.Equal("90 minutes", Edit.Controls.Find("cboAlarm", True).Single().Text)
            End Using
        Finally
            App.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
