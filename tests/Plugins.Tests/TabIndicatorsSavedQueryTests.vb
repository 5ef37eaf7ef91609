Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 041 TabIndicators: a tab of the user's company or group layout set to show its indicator when the record
''' matches saved queries (the settings window lists and stores company queries as .CRY files, group queries as .GRY)
''' is marked ON for a record the query finds and OFF for another. The refresh read the contact queries (.QRY) for
''' both, so the tab stayed OFF.
''' </summary>
Public Class TabIndicatorsSavedQueryTests

    <Fact>
    Public Sub CompanyTabFollowsItsSavedCompanyQuery()
        Dim Show As Action(Of Act.UI.ActApplication, String) =
            Sub(App, Name) App.UICompanyManager.ShowCompany(App.ActFramework.Companies.GetCompanies().Cast(Of Act.Framework.Companies.Company)().First(Function(C) C.Name = Name))
        Assert.Equal({"GreenCircle_ON.bmp", "GreenCircle_OFF.bmp"}, QueryTabImages("TabSettingsCompany.xml", "Hot.cry", "Northwind Tools", Show, "Blue Harbor Foods"))
    End Sub

    <Fact>
    Public Sub GroupTabFollowsItsSavedGroupQuery()
        Dim Show As Action(Of Act.UI.ActApplication, String) =
            Sub(App, Name) App.UIGroupManager.ShowGroup(App.ActFramework.Groups.GetGroups().Cast(Of Act.Framework.Groups.Group)().First(Function(G) G.Name = Name))
        Assert.Equal({"GreenCircle_ON.bmp", "GreenCircle_OFF.bmp"}, QueryTabImages("TabSettingsGroups.xml", "Hot.gry", "Customers", Show, "Staff"))
    End Sub

    ''' <summary>
    ''' The tab "hotTab" stored with the query file (as the settings window stores it) and the query finding the record
    ''' named Found saved in the database's Queries folder; that record shown, then Other: the tab's image each time.
    ''' </summary>
    Private Shared Function QueryTabImages(ByVal SettingsFile As String, ByVal QueryFile As String, ByVal Found As String,
                                           ByVal Show As Action(Of Act.UI.ActApplication, String), ByVal Other As String) As String()
        Dim Settings As String = Host.PreferenceFolder(GetType(Gallanex.Custom.TabIndicators.TabIndicators)) & "\" & SettingsFile
        Dim Table As New DataTable("tabs")
        For Each Column As String In {"TabName", "DisplayName", "Status", "Options", "IndicatorStyle", "IndicatorTotals", "Column", "Comparison", "QryFilenames", "Type", "Value1", "Value2"}
            Table.Columns.Add(Column, If(Column = "Status" OrElse Column = "IndicatorTotals", GetType(Boolean), GetType(String)))
        Next
        Table.PrimaryKey = {Table.Columns("TabName")}
        Table.Rows.Add("hotTab", "Hot", True, "", "GreenCircle", False, "", "", ";" & QueryFile & ";", "", "", "")
        Directory.CreateDirectory(Host.PreferenceFolder(GetType(Gallanex.Custom.TabIndicators.TabIndicators)))
        Table.WriteXml(Settings, XmlWriteMode.WriteSchema)
        Dim Images As New List(Of String)
        Try
            Host.OnWindows("frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No)
            Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.TabIndicators.TabIndicators), Host.SampleCopy())
                Host.Pump(1500)
                ' The query files are named as ACT! names them, the extension in capitals.
                Dim Queries As String = App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
                Directory.CreateDirectory(Queries)
                File.WriteAllText(Queries & Path.GetFileNameWithoutExtension(QueryFile) & Path.GetExtension(QueryFile).ToUpper,
                                  "<lookup><criteria Column=""Name"" Operator=""EqualTo"" Value=""" & Found & """ /></lookup>")
                Show(App, Other)
                CType(Host.Find(App.CurrentView, "Tabs"), TabControl).TabPages.Add("hotTab", "Hot")
                For Each Name As String In {Found, Other}
                    Show(App, Name)
                    Images.Add(CType(Host.Find(App.CurrentView, "Tabs"), TabControl).TabPages("hotTab").ImageKey)
                Next
            End Using
        Finally
            File.Delete(Settings)
        End Try
        Return Images.ToArray()
    End Function
End Class
