Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) made as the Impact plug-in makes its contact list (ImpactforACT's
''' CreateCustomViewContactList), on the sample database logged on as Alex Reed.
''' </summary>
Public Class GenericViewTests

    Friend Shared Function LogOn(Optional ByVal Edit As Action(Of XElement) = Nothing) As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(GenericViewTests).Assembly.Location), "sample.xml"), File)
        If Edit IsNot Nothing Then
            Dim Data As XElement = XElement.Load(File)
            Edit(Data)
            Data.Save(File)
        End If
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Friend Shared Function NewView(ByVal App As Act.UI.ActApplication, ByVal Table As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal Name As String) As usrViewGeneric
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
        Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
        Return New usrViewGeneric(App, App.ActFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                  Table, Name, Preferences, True, String.Empty, String.Empty, String.Empty)
    End Function

    <Fact>
    Public Sub ContactViewListsTheDatabaseUsersInItsUserFilter()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim View As New usrViewGeneric(App, App.ActFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                               Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
                View.Dock = DockStyle.Fill
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                ' The Users panel lists each user the records can be filtered by once, ticked (its list is
                ' read from and written back to the view's users file on each refresh of the options).
                Dim Users As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX_AvailUsers", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Names As New List(Of String)
                For Each Row As Janus.Windows.GridEX.GridEXRow In Users.GetRows()
                    Names.Add(CStr(Row.Cells("Key").Value))
                    Assert.True(Row.IsChecked)
                Next
                Names.Sort()
                Assert.Equal(New String() {"Alex Reed", "Dana Moss", "Sam Ortiz"}, Names.ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ContactViewBindsTheRowsOfItsContactLoader()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim View As New usrViewGeneric(App, App.ActFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                               Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                ' The list shows the table its contact loader reads by SQL through ACT!'s OLE DB provider: the
                ' sample contacts, by name.
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Assert.Equal("EntityItems", DirectCast(Grid.DataSource, DataTable).TableName)
                Assert.Equal({"Alex Reed", "Dana Moss", "Lee Carter", "Pat Nguyen", "Sam Ortiz"}, Names(Grid))

                ' Modify on a row (the row's double-click) opens that contact in the host.
                Grid.Row = 2
                View.SubItemEdit()
                Assert.Equal("Lee Carter", App.ApplicationState.CurrentContact.FullName)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The contact list builds its default colour rules (on City, ZIP code and State) into format conditions of its grid, none
    ''' of them disabled (each rule reads its column's type to take its value).
    ''' </summary>
    <Fact>
    Public Sub ContactViewBuildsItsDefaultColourRules()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim View As New usrViewGeneric(App, App.ActFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                               Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Assert.Equal({"CA California Contacts", "City = New York", "Zip Code is Empty"}, Grid.RootTable.FormatConditions.Select(Function(C) C.Key).OrderBy(Function(K) K).ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    Private Shared Function Names(ByVal Grid As Janus.Windows.GridEX.GridEX) As String()
        Return DirectCast(Grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("CONTACT Contact"))).ToArray()
    End Function

    ''' <summary>
    ''' The opportunity list made as the plug-in makes its contact, company and group lists: it lists the sample
    ''' opportunities by name in its default layout's name column (their rows read through ACT!'s OLE DB provider),
    ''' and Modify on a row opens that opportunity in the host.
    ''' </summary>
    <Fact>
    Public Sub OpportunityViewListsTheSampleOpportunitiesAndModifyOpensOne()
        Dim Opened As String() = ListAndModify(Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, "Opportunity", "OPPORTUNITY Opportunity Name", GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                               Function(App) App.ApplicationState.CurrentOpportunity.Name)
        Assert.Equal({"Kitchen fit-out", "Tool supply 2025"}, Opened.Take(2).OrderBy(Function(S) S).ToArray())
        Assert.Equal(Opened(0), Opened(2))
    End Sub

    ''' <summary>
    ''' The Histories and Notes lists made as the plug-in's navigation groups make them (frmViewGeneric, table names
    ''' tHistory/tNote): each lists the database's record, and Modify on its row opens the record's window.
    ''' </summary>
    <Theory>
    <InlineData("History", "HISTORY REGARDING", "Quote discussed", "frmRecordHistory")>
    <InlineData("Note", "NOTE NOTE", "Prefers mornings", "frmRecordNote")>
    Public Sub HistoryAndNoteViewsListTheirRecordsAndModifyOpensOne(ByVal Name As String, ByVal Column As String, ByVal Text As String, ByVal Window As String)
        Dim Opened As String() = ListAndModify(If(Name = "History", Gallanex.Common.Classes.ACTData.ACTTableName.tHistory, Gallanex.Common.Classes.ACTData.ACTTableName.tNote), Name, Column,
                                               GallanexEnumorators.EntityViewMode.MultiDimensionalFramework, GallanexEnumorators.EntityTabMode.SingleTab, GallanexEnumorators.HostApplicationType.Impact, Nothing)
        Assert.Equal({Text, Window}, Opened)
    End Sub

    ''' <summary>
    ''' The history window as Modify on the Histories list opens it, on a history of a type the program records itself
    ''' (an e-mail, no row of the history types): it shows the history's regarding, and its type as the only result.
    ''' </summary>
    <Fact>
    Public Sub HistoryWindowShowsAHistoryOfASystemType()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Fw As Act.Framework.ActFramework = App.ActFramework
            Dim History As Act.Framework.Histories.History = Fw.Histories.CreateHistory(Fw.Contacts.GetMyRecord(), Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.EMail), False, Now, Now, "Price list sent", "")
            Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\", Fw.SupplementalFileManager.Workgroup.Path.ToString)
            Using Window As New frmRecordHistory(App, Fw, Preferences, History)
                Assert.Equal("Price list sent", Window.Controls.Find("cboRegarding", True)(0).Text)
                Assert.Equal("EMail", Window.Controls.Find("cboResults", True)(0).Text)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>The view's rows (the column given), then what Modify on the first row opened (a window's type or the host's record).</summary>
    Private Shared Function ListAndModify(ByVal Table As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal Name As String, ByVal Column As String, ByVal ViewMode As GallanexEnumorators.EntityViewMode,
                                          ByVal TabMode As GallanexEnumorators.EntityTabMode, ByVal Host As GallanexEnumorators.HostApplicationType, ByVal Current As Func(Of Act.UI.ActApplication, String)) As String()
        Dim App As Act.UI.ActApplication = LogOn(Sub(Data As XElement)
                                                     Data.Add(XElement.Parse("<History><ID>00000000-0000-0000-000a-000000000001</ID><HistoryTypeID>1</HistoryTypeID><Regarding>Quote discussed</Regarding><StartTime>2024-02-01T10:00:00</StartTime><EndTime>2024-02-01T10:20:00</EndTime><ContactIDs>00000000-0000-0000-0002-000000000004</ContactIDs></History>"),
                                                              XElement.Parse("<Note><ID>00000000-0000-0000-000b-000000000001</ID><Text>Prefers mornings</Text><DisplayDate>2024-02-02T09:00:00</DisplayDate><ContactIDs>00000000-0000-0000-0002-000000000004</ContactIDs></Note>"))
                                                 End Sub)
        Dim Shown As New List(Of String)
        ' Modify opens the record's window modally: it is noted and closed.
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(W) W.Visible AndAlso W.GetType().Name.StartsWith("frmRecord")).ToList()
                                        Shown.Add(F.GetType().Name)
                                        F.Close()
                                    Next
                                End Sub
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim View As New usrViewGeneric(App, App.ActFramework, ViewMode, TabMode, Host, Table, Name, Preferences, True, String.Empty, String.Empty, String.Empty)
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Shown.AddRange(DirectCast(Grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(R) CStr(R(Column))))
                Grid.Row = 0
                Closer.Start()
                View.SubItemEdit()
                If Current IsNot Nothing Then Shown.Add(Current(App))
            End Using
        Finally
            Closer.Dispose()
            App.Close()
        End Try
        Return Shown.ToArray()
    End Function

End Class
